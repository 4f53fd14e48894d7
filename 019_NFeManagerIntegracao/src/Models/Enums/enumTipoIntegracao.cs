/*
 * Payment integration type: 1 when integrated with the company's automation system, 2 when not.
 */
using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Integracao.Models.Enums
{
    public enum enumTipoIntegracao
    {
        [DescricaoEnumNF("Pagamento integrado com o sistema de automação da empresa")]
        Item1 = 1,
        [DescricaoEnumNF("Pagamento não integrado com o sistema de automação da empresa")]
        Item2 = 2
    }
}
