/*
 * Three shapes for receipts. FinanceiroRecebimentoData is a received item whose ids, dates and
 * amounts are all strings. FinanceiroRecebimentoAdd is a request shape: a list of string ids with
 * a numeric payment method, an amount, a user, an optional caixa_funcoes_id and card data. Both
 * shapes embed FinanceiroRecebimentoDadosCartao, which carries card and receipt details as
 * strings.
 */
using System.Collections.Generic;

namespace IntegracaoBriveVo.API.Models.BriveVo.API
{
    public class FinanceiroRecebimento : ModeloBase<FinanceiroRecebimentoData> { }
    public class FinanceiroRecebimentoData
    {
        public string id { get; set; }
        public string forma_pagamento_id { get; set; }
        public string forma_pagamento_nome { get; set; }
        public string venda_id { get; set; }
        public string data_venda { get; set; }
        public string vencimento { get; set; }
        /// <summary>
        /// Amounts are strings here but decimal in FinanceiroRecebimentoAdd, so convert them before
        /// comparing.
        /// </summary>
        public string valor_original { get; set; }
        public string data_lancamento { get; set; }
        public string valor { get; set; }
        public FinanceiroRecebimentoDadosCartao dados_cartao { get; set; }
    }

    public class FinanceiroRecebimentoAdd
    {
        /// <summary>
        /// Null unless it is assigned. An empty list is still written as [].
        /// </summary>
        public List<string> ids { get; set; }
        public long forma_pagamento_id { get; set; }
        public long api_codigo_pagamento { get; set; }
        public string api_nome_pagamento { get; set; }
        public decimal valor { get; set; }
        public long usuario_lancamento_id { get; set; }
        public string observacao { get; set; }
        /// <summary>
        /// Null by default, so it is written as null in the JSON unless set. The non-nullable long
        /// fields default to 0 instead.
        /// </summary>
        public long? caixa_funcoes_id { get; set; } = null;

        public FinanceiroRecebimentoDadosCartao dados_cartao { get; set; }
    }


    /// <summary>
    /// Every field is a string, including amounts, instalment counts and the first due date.
    /// </summary>
    public class FinanceiroRecebimentoDadosCartao
    {
        /// <summary>
        /// A string here, while FinanceiroRecebimentoAdd holds api_codigo_pagamento as a long.
        /// </summary>
        public string api_codigo_pagamento { get; set; }
        public string api_nome_pagamento { get; set; }
        public string valor_parcela { get; set; }
        public string valor_recebido { get; set; }
        public string tipo_integracao_cartao { get; set; }
        public string cnpj_credenciadora_cartao { get; set; }
        public string tipo_bandeira_cartao { get; set; }
        public string tp_integra { get; set; }
        public string codigo_autorizacao_cartao { get; set; }
        public string recibo_autorizacao { get; set; }
        public string recibo_nsu { get; set; }
        public string recibo_numero_terminal { get; set; }
        public string recibo_nome_emissor { get; set; }
        public string recibo_tipo_operacao { get; set; }
        public string recibo_valor { get; set; }
        public string recibo_valor_parcela { get; set; }
        public string recibo_parcelas { get; set; }
        public string recibo_bin { get; set; }
        public string tipo_outros { get; set; }
        public string valor_pagamento { get; set; }
        public string parcelas { get; set; }
        public string primeiro_vencimento { get; set; }
        public string cartao_id { get; set; }
    }
}
