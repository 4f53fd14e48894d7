/*
 * Regimes numbered 1 to 4, each with a DescricaoEnumNF label; the numeric value, not the member
 * name, holds the code.
 */
using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Integracao.Models.Enums
{
    public enum enumCRT
    {
        [DescricaoEnumNF("Simples Nacional")]
        CRT1 = 1,
        [DescricaoEnumNF("Simples Nacional, excesso sublimite de receita bruta")]
        CRT2 = 2,
        [DescricaoEnumNF("Regime Normal")]
        CRT3 = 3,
        [DescricaoEnumNF("Simples Nacional - Microempreendedor individual - MEI")]
        CRT4 = 4
    }
}
