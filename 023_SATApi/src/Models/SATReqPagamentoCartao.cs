using SAT.Api.Controller;
using SAT.Api.Models.XSD;

namespace SAT.Api.Models
{
    /// <summary>
    /// Card payment data. When the card numbers are unknown, the digit fields default to all zeros.
    /// DataExpiracaoCartao and TipoBandeiraCartao are free text and are not checked here against
    /// their documented formats.
    /// </summary>
    public class SATReqPagamentoCartao
    {
        /// <summary>
        /// Nome do titular do cartão
        /// </summary>
        public string TitularCartao { get; set; }

        /// <summary>
        /// Data de expiração do cartão
        /// MM/yy
        /// </summary>
        public string DataExpiracaoCartao { get; set; }

        /// <summary>
        /// Instituição Financeira
        /// </summary>
        public string InstituicaoFinanceira { get; set; }

        /// <summary>
        /// Quantidade de Parcelas no cartão
        /// </summary>
        public int QuantidadeParcelasCartao { get; set; }

        /// <summary>
        /// Primeiros 6 digitos do cartão
        /// Usar caso o pagamento for feito em débito
        /// </summary>
        public string Primeiros6DigitosCartao { get; set; } = "000000";

        /// <summary>
        /// Ultimos 4 digitos do cartão
        /// Usar caso o pagamento for feito em débito
        /// </summary>
        public string Ultimos4DigitosCartao { get; set; } = "0000";

        /// <summary>
        /// Codigo de autorização do cartão caso o pagamento for feito em débito
        /// </summary>
        public string CodigoAutorizacaoCartao { get; set; }

        /// <summary>
        /// NSU interno da operadora do cartão
        /// Usar caso o pagamento for feito em débito
        /// </summary>
        public string CodigoNSUCartao { get; set; }

        /// <summary>
        /// Valor do Pagamento
        /// </summary>
        public decimal ValorPagamento { get; set; }

        /// <summary>
        /// Tipo da bandeira do cartão utilizada na transação
        /// VISA, MASTERCARD, ELO, HIPERCARD, AMEX, DINERS, REDECARD, CABAL, OUTROS
        /// </summary>
        public string TipoBandeiraCartao { get; set; }
    } //SATReqPagamentoCartao
}
