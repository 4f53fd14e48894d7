/*
 * Plain result holder: Valido and TransacaoOnline flags, NSUSefaz and Mensagem strings, and two
 * decimal amounts. None of them is computed.
 */
using SAT.Api.Controller;
using SAT.Api.Models.XSD;

namespace SAT.Api.Models
{
    public class SATRespPrePagamentoCartao
    {
        public bool Valido { get; set; }
        public string NSUSefaz { get; set; }
        public string Mensagem { get; set; }
        public decimal ValorTotalTributavel { get; set; }
        public decimal ValorPagamento { get; set; }
        public bool TransacaoOnline { get; set; }
    } //SATRespPrePagamentoCartao
}
