/*
 * FinanceiroLancamento is an envelope with a validity flag, the raw JSON, a numeric date_sync, a
 * code, messages, a single Meta and one FinanceiroLancamentoData. The data object holds the date,
 * description, value and user id as strings.
 */
namespace IntegracaoBriveVo.API.Models.BriveVo.API
{
    public class FinanceiroLancamento
    {
        public bool valido { get; set; }
        public string JSONResposta { get; set; }
        public double date_sync { get; set; }
        public int code { get; set; }
        public string message { get; set; }
        public string human { get; set; }
        public Meta meta { get; set; }
        public FinanceiroLancamentoData data { get; set; }
        /// <summary>
        /// Both the envelope and the data object declare this field. They are separate properties,
        /// and nothing here copies one to the other.
        /// </summary>
        public int? caixa_funcoes_id { get; set; }
    }
    public class FinanceiroLancamentoData
    {
        public string data { get; set; }

        public string descricao { get; set; }

        public string valor { get; set; }

        public string usuario_lancamento_id { get; set; }
        public int? caixa_funcoes_id { get; set; }

    }
}
