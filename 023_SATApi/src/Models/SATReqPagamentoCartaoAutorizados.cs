/*
 * Plain holder for one card payment: NSU and authorization codes, brand and acquirer as strings,
 * and the amount as a decimal.
 */
using SAT.Api.Controller;
using SAT.Api.Models.XSD;

namespace SAT.Api.Models
{
    public class SATReqPagamentoCartaoAutorizados
    {
        public string NSUSefaz { get; set; }
        public string CodigoAutorizacaoCartao { get; set; }
        public string CodigoNSUCartao { get; set; }
        public string BandeiraCartao { get; set; }
        public string AdquirenteAprovacaoCartao { get; set; }
        public decimal ValorPagamento { get; set; }
    }
}
