/*
 * Reasons with DescricaoEnumNF labels, numbered 1, then 3 to 12, then 90. The values 2 and 13 to
 * 89 have no member, and 0 matches none, so an unset value is never a valid reason.
 */
using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Integracao.Models.Enums
{
    public enum enumImpostosICMSMotivoDesoneracao
    {
        [DescricaoEnumNF("Taxi")]
        Item1 = 1,
        [DescricaoEnumNF("Produtor Agropecuário")]
        Item3 = 3,
        [DescricaoEnumNF("Frotista/Locadora")]
        Item4 = 4,
        [DescricaoEnumNF("Diplomático/Consular")]
        Item5 = 5,
        [DescricaoEnumNF("Utilitários e Motocicletas da Amazônia Ocidental e Áreas de Livre Comércio")]
        Item6 = 6,
        [DescricaoEnumNF("Suframa")]
        Item7 = 7,
        [DescricaoEnumNF("Venda a Órgão Público")]
        Item8 = 8,
        [DescricaoEnumNF("Outros")]
        Item9 = 9,
        /// <summary>
        /// Item10 and Item11 split one case according to whether the person with a disability
        /// drives.
        /// </summary>
        [DescricaoEnumNF("Deficiente Condutor (Convênio ICMS 38/12)")]
        Item10 = 10,
        [DescricaoEnumNF("Deficiente Não Condutor (Convênio ICMS 38/12)")]
        Item11 = 11,
        [DescricaoEnumNF("Órgão de fomento e desenvolvimento agropecuário")]
        Item12 = 12,
        /// <summary>
        /// The only member in this enum that sets Versao, to "4.00".
        /// </summary>
        [DescricaoEnumNF("Solicitado pelo Fisco", Versao = "4.00")]
        Item90 = 90,
    }
}
