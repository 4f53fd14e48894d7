/*
 * Modes 0 to 3 labelled by DescricaoEnumNF; Item0, the margin percentage, is also the default
 * value.
 */
using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Integracao.Models.Enums
{
    public enum enumImpostosICMSModalidadeBC
    {
        [DescricaoEnumNF("Margem Valor Agregado (%)")]
        Item0 = 0,
        [DescricaoEnumNF("Pauta (Valor)")]
        Item1 = 1,
        [DescricaoEnumNF("Preço Tabelado Máx. (valor)")]
        Item2 = 2,
        [DescricaoEnumNF("Valor da operação")]
        Item3 = 3,
    }
}
