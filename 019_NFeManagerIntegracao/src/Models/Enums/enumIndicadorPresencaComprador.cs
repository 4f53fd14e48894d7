/*
 * Buyer presence indicator with explicit codes 0 to 5 and 9, each described by DescricaoEnumNF.
 * The gap after 5 means that casting the integers 6 to 8 gives unnamed values.
 */
using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Integracao.Models.Enums
{
    public enum enumIndicadorPresencaComprador
    {
        [DescricaoEnumNF("Não se aplica (por exemplo, Nota Fiscal complementar ou de ajuste)")]
        Presenca0 = 0,
        [DescricaoEnumNF("Operação presencial")]
        Presenca1 = 1,
        [DescricaoEnumNF("Operação não presencial, pela Internet")]
        Presenca2 = 2,
        [DescricaoEnumNF("Operação não presencial, Teleatendimento")]
        Presenca3 = 3,
        [DescricaoEnumNF("NFC-e em operação com entrega a domicílio")]
        Presenca4 = 4,
        /// <summary>
        /// Presenca5 is the only member whose description carries Versao 4.00.
        /// </summary>
        [DescricaoEnumNF("Operação presencial, fora do estabelecimento", Versao = "4.00")]
        Presenca5 = 5,
        [DescricaoEnumNF("Operação não presencial, outros")]
        Presenca9 = 9
    }
}
