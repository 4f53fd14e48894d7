/*
 * Issuance purposes 1 to 4 with DescricaoEnumNF labels: normal, complementary, adjustment and
 * return of goods; 0 matches no member.
 */
using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Integracao.Models.Enums
{
    public enum enumFinalidadeEmissao
    {
        [DescricaoEnumNF("NF-e normal")]
        Finalidade1 = 1,
        [DescricaoEnumNF("NF-e complementar")]
        Finalidade2 = 2,
        [DescricaoEnumNF("NF-e de ajuste")]
        Finalidade3 = 3,

        [DescricaoEnumNF("Devolução de mercadoria")]
        Finalidade4 = 4,
    }
}
