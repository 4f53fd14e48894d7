/*
 * Carries one payment of an order as JSON through Newtonsoft and sits in the pagamentos list of
 * PedidoInsertDto. Most properties map to snake_case keys through attributes, while the lowercase
 * ones at the end are written and read under their own property names. Amounts are float and the
 * card, cheque and receipt details are plain strings, so no formatting or checking happens in this
 * class.
 */
using Newtonsoft.Json;

namespace DorvoTia.Lib.Models.Dtos.BriveVo.Pedido
{
    public class PagamentoPedidoInsertDto
    {
        /// <summary>
        /// With no JsonProperty attribute, the key is recibo_nsu, exactly as the property is named.
        /// </summary>
        public string recibo_nsu { get; set; }

        [JsonProperty("api_codigo_pagamento")]
        public string ApiCodigoPagamento { get; set; }

        [JsonProperty("api_nome_pagamento")]
        public string ApiNomePagamento { get; set; }

        [JsonProperty("valor_parcela")]
        public float ValorParcela { get; set; }

        [JsonProperty("valor_recebido")]
        public float ValorRecebido { get; set; }

        [JsonProperty("recibo_valor")]
        public float ReciboValor { get; set; }

        [JsonProperty("recibo_valor_parcela")]
        public float ReciboValorParcela { get; set; }

        [JsonProperty("valor_pagamento")]
        public float ValorPagamento { get; set; }

        [JsonProperty("recibo_parcelas")]
        public int ReciboParcelas { get; set; }

        [JsonProperty("tipo_bandeira_cartao")]
        public string TipoBandeiraCartao { get; set; }

        [JsonProperty("tipo_outros")]
        public string TipoOutros { get; set; }

        [JsonProperty("recibo_estorno_autorizacao")]
        public float ReciboEstornoAutorizacao { get; set; }

        [JsonProperty("parcelas")]
        public int Parcelas { get; set; }

        /// <summary>
        /// Nullable ints such as cartao_id stay null when unset, unlike the plain int and float
        /// fields, which hold 0.
        /// </summary>
        [JsonProperty("cartao_id")]
        public int? CartaoId { get; set; }

        [JsonProperty("numero_parcela")]
        public string NumeroParcela { get; set; }

        [JsonProperty("calcular_vencimento")]
        public bool CalcularVencimento { get; set; }

        /// <summary>
        /// NullValueHandling.Include writes forma_pagamento_id as null even when the serializer
        /// settings ignore null values, so the key is present in every serialized payment.
        /// </summary>
        [JsonProperty("forma_pagamento_id", NullValueHandling = NullValueHandling.Include)]
        public int? FormaPagamentoId { get; set; }

        [JsonProperty("mfe_autorizacao_online")]
        public bool? MfeAutorizacaoOnline { get; set; }

        [JsonProperty("pos_id")]
        public int? PosId { get; set; }

        [JsonProperty("tp_integra")]
        public string TpIntegra { get; set; }

        [JsonProperty("pos_habilitar")]
        public bool PosHabilitar { get; set; }

        [JsonProperty("cheque_agencia")]
        public int? ChequeAgencia { get; set; }

        [JsonProperty("cheque_banco")]
        public string ChequeBanco { get; set; }

        [JsonProperty("cheque_conta")]
        public string ChequeConta { get; set; }

        [JsonProperty("cheque_emitente")]
        public string ChequeEmitente { get; set; }

        [JsonProperty("cheque_numero")]
        public string ChequeNumero { get; set; }

        /// <summary>
        /// None of the properties from here on has an attribute; each is serialized under its own
        /// name, which already matches the snake_case keys used above.
        /// </summary>
        public string recibo_cv { get; set; }
        public string cnpj_credenciadora_cartao { get; set; }
        public string codigo_autorizacao_cartao { get; set; }
        public string vencimento { get; set; }
        public string nome_credenciadora_cartao { get; set; }
        public string cnpj_instituicao_financeira { get; set; }
        public string codigo_autorizacao { get; set; }
        public string primeiro_vencimento { get; set; }
        public string recibo_nome_emissor { get; set; }
        public string mfe_bandeira_cartao { get; set; }
        public string mfe_codigo_autorizacao_adquirente { get; set; }
        public string mfe_instituicao_financeira { get; set; }
        public string mfe_codigo_nsu_adquirente { get; set; }
        public string mfe_codigo_nsu_sefaz { get; set; }
        public string mfe_id_fechamento { get; set; }
        public string mfe_pos_id { get; set; }
    }
}
