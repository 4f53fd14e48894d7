/*
 * Import arrangement options numbered 1 to 3, each with a DescricaoEnumNF label; an unset field
 * (0) matches no member.
 */
using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Integracao.Models.Enums
{
    public enum enumDecImpFormaImportacaoIntermediacao
    {
        [DescricaoEnumNF("Importação por conta própria")]
        Intermediacao1 = 1,
        [DescricaoEnumNF("Importação por conta e ordem")]
        Intermediacao2 = 2,
        [DescricaoEnumNF("Importação por encomenda")]
        Intermediacao3 = 3,
    }
}
