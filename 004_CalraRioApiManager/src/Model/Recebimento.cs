/*
 * Describes a payment receipt sent to the API: the entries and orders it covers, the payment
 * method ids and name, the amount, the launching user, a note and an optional cash-register
 * function. Optional card details travel in RecebimentoDadosCartao.
 */
using System;
using System.Collections.Generic;

namespace CalraRio.ApiManager.Model
{
    public class Recebimento
    {
        /// <summary>
        /// Both ids and pedidos are lists, so one Recebimento can cover several entries and orders
        /// at once.
        /// </summary>
        public List<string> ids { get; set; }
        public List<string> pedidos { get; set; }
        public long forma_pagamento_id { get; set; }
        public long api_codigo_pagamento { get; set; }
        public string api_nome_pagamento { get; set; }
        public Decimal valor { get; set; }
        public long usuario_lancamento_id { get; set; }
        public string observacao { get; set; }
        /// <summary>
        /// Nullable, so the absence of a value stays distinct from 0.
        /// </summary>
        public int? caixa_funcoes_id { get; set; }
        /// <summary>
        /// Null when the payment has no card details.
        /// </summary>
        public RecebimentoDadosCartao cartao { get; set; }        
    }

    /// <summary>
    /// Every card field, amounts and installment counts included, is a string, so number formatting
    /// is left to whoever fills the object.
    /// </summary>
    public class RecebimentoDadosCartao
    {
        public string api_codigo_pagamento { get; set; }
        public string api_nome_pagamento { get; set; }
        public string valor_parcela { get; set; }
        public string valor_recebido { get; set; }
        public string tipo_integracao_cartao { get; set; }
        public string cnpj_credenciadora_cartao { get; set; }
        public string tipo_bandeira_cartao { get; set; }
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
