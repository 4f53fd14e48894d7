/*
 * Three nested classes map one payment of an order to JSON: PagamentoVendaCompletaDto holds the
 * payment, its Pix object holds transaction data, and that holds a Billing object with payer and
 * charge settings. Newtonsoft.Json binds each property to its snake_case key, so the key, not the
 * C# name, is what appears in the JSON. Amounts and dates are plain strings, so none are parsed or
 * checked during deserialization.
 */
using Newtonsoft.Json;

namespace DorvoTia.Lib.Models.Dtos.BriveVo.Pedido
{
    public class PagamentoVendaCompletaDto
    { 

        /// <summary>
        /// Kept as a string, so callers must parse the amount themselves.
        /// </summary>
        [JsonProperty("valor_parcela")] public string ValorParcela { get; set; }
        /// <summary>
        /// An absent key leaves this at 0, which looks the same as an explicit 0.
        /// </summary>
        [JsonProperty("cartao_credito_id")] public int cartao_credito_id { get; set; }
        /// <summary>
        /// The C# names here differ from the "forma_pagamento" keys, so search by the key when
        /// tracing the JSON.
        /// </summary>
        [JsonProperty("forma_pagamento_id")] public int IDFormaPagamento { get; set; }
        [JsonProperty("forma_pagamento_nome")] public string Descricao { get; set; }
        [JsonProperty("forma_pagamento_pdv_pos")] public bool FormaPagamentoPdvPos { get; set; }
        [JsonProperty("vencimento")] public string Vencimento { get; set; }
        [JsonProperty("cancelado")] public bool Cancelado { get; set; }
        /// <summary>
        /// Reads the "guid" key into a string, so no GUID format is enforced.
        /// </summary>
        [JsonProperty("guid")] public string ChaveSMobile { get; set; }
        [JsonProperty("pos_habilitar")] public bool PosHabilitar { get; set; }
        [JsonProperty("tp_integra")] public string TpIntegra { get; set; }
        [JsonProperty("codigo_autorizacao")] public string codigo_autorizacao { get; set; }
        [JsonProperty("cnpj_instituicao_financeira")] public string cnpj_instituicao_financeira { get; set; }
        /// <summary>
        /// Like the other bools, this is false when the key is absent.
        /// </summary>
        [JsonProperty("pagamento_pre_venda")] public bool PagamentoPreVenda { get; set; }
 
        /// <summary>
        /// Stays null when "pix" is absent or null, so reading Pix members needs a null check.
        /// </summary>
        [JsonProperty("pix")] public  PixVendaCompletaDto Pix { get; set; }

    }

    /// <summary>
    /// Every field except ContaId is a string, so amounts, dates and statuses pass through
    /// unparsed.
    /// </summary>
    public class PixVendaCompletaDto
    {
        [JsonProperty("conta_id")] public int ContaId { get; set; }
        [JsonProperty("key_alias_id")] public string KeyAliasId { get; set; }
        [JsonProperty("amount")] public string Amount { get; set; }
        [JsonProperty("qrcode_type")] public string QrCodeType { get; set; }
        [JsonProperty("expiration")] public string Expiration { get; set; }
        [JsonProperty("duedate")] public string DueDate { get; set; }
        [JsonProperty("days_after_duedate")] public string DaysAfterDueDate { get; set; }
        [JsonProperty("description")] public string Description { get; set; }
        [JsonProperty("transaction_id")] public string TransactionId { get; set; }
        [JsonProperty("transaction_type")] public string TransactionType { get; set; }
        [JsonProperty("transaction_status")] public string TransactionStatus { get; set; }
        [JsonProperty("transaction_qrcode")] public string TransactionQrCode { get; set; }
        [JsonProperty("transaction_link")] public string TransactionLink { get; set; }
        [JsonProperty("transaction_data_pagamento")] public string TransactionDataPagamento { get; set; }
        [JsonProperty("transaction_valor_pago")] public string TransactionValorPago { get; set; }
        [JsonProperty("transaction_comprovante")] public string TransactionComprovante { get; set; }
        [JsonProperty("estorno_comprovante")] public string EstornoComprovante { get; set; }
        /// <summary>
        /// Also null when "billing" is missing.
        /// </summary>
        [JsonProperty("billing")] public BillingVendaCompletaDto Billing { get; set; }
    }

    /// <summary>
    /// Each modality and value pair is two independent strings; nothing here checks that they
    /// belong together.
    /// </summary>
    public class BillingVendaCompletaDto
    {
        [JsonProperty("payer_name")] public string PayerName { get; set; }
        [JsonProperty("payer_taxid")] public string PayerTaxId { get; set; }
        [JsonProperty("payer_email")] public string PayerEmail { get; set; }
        [JsonProperty("payer_address_street")] public string PayerAddressStreet { get; set; }
        [JsonProperty("payer_address_city")] public string PayerAddressCity { get; set; }
        [JsonProperty("payer_address_state")] public string PayerAddressState { get; set; }
        [JsonProperty("payer_address_postalcode")] public string PayerAddressPostalCode { get; set; }
        [JsonProperty("interest_modality")] public string InterestModality { get; set; }
        [JsonProperty("interest_value")] public string InterestValue { get; set; }
        [JsonProperty("fine_modality")] public string FineModality { get; set; }
        [JsonProperty("fine_value")] public string FineValue { get; set; }
        [JsonProperty("discount_modality")] public string DiscountModality { get; set; }
        [JsonProperty("discount_value")] public string DiscountValue { get; set; }
    }

}
