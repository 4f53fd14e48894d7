/*
 * Root JSON payload for inserting an order, serialized with Newtonsoft. It nests
 * PagamentoPedidoInsertDto entries under pagamentos and ProdutoPedidoInsertDto entries under
 * produtos, and each product line can carry its own composicoes. Several property names differ
 * from their keys (Chave is guid, Mensagem is observacao, cancelado is cancelada), so match JSON
 * by the attributes, not by the names.
 */
using Newtonsoft.Json;
using System;
using System.Collections.Generic;

namespace DorvoTia.Lib.Models.Dtos.BriveVo.Pedido
{
    public class PedidoInsertDto
    {
        /// <summary>
        /// Both duplicata constants hold the same text, so comparing a payment name against either
        /// one gives the same result. The card constant contains an accented character, so a
        /// comparison only matches that exact spelling.
        /// </summary>
        public const string FORMA_PAGAMENTO_DUPLICATA_MIRERIA = "DUPLICATA";
        public const string FORMA_PAGAMENTO_DUPLICATA_BRIVEVO = "DUPLICATA";
        public const string FORMA_PAGAMENTO_CARTAO_BRIVEVO = "CARTÃO";

        [JsonProperty("api_data_hora_lancamento")]
        public string DataHoraLancamentoApi { get; set; } = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss");

        [JsonProperty("guid")]
        public string Chave { get; set; }

        [JsonProperty("parent_guid")]
        public string ChaveSMobile { get; set; }

        [JsonProperty("data_hora")]
        public int? DataHora { get; set; }

        [JsonProperty("usuario_id")]
        public int? BriveVoUsuarioID { get; set; }

        [JsonProperty("usuario_lancamento_id")]
        public int BriveVoLancamentoUsuarioID { get; set; }

        /// <summary>
        /// NullValueHandling.Include keeps usuario_cancelamento_id in the JSON as null when no
        /// cancelling user is set, whatever the serializer's null setting; codigo_status and xml
        /// below behave the same way.
        /// </summary>
        [JsonProperty("usuario_cancelamento_id", NullValueHandling = NullValueHandling.Include)]
        public int? UsuarioCancelamentoId { get; set; }

        [JsonProperty("funcionario_id")]
        public int? VendedorID { get; set; }

        /// <summary>
        /// Because this field is non-nullable, an unset customer is written as 0.
        /// </summary>
        [JsonProperty("cliente_id")]
        public int ClienteId { get; set; }

        [JsonProperty("numero_nfe")]
        public string NFCe_NRO { get; set; }

        [JsonProperty("serie")]
        public string NFCe_Serie { get; set; }

        [JsonProperty("numero_caixa")]
        public string NumeroCaixa { get; set; }

        [JsonProperty("numero_documento")]
        public string NumeroDocumento { get; set; }

        [JsonProperty("numero_pre_venda")]
        public string PreVendaNumero { get; set; }

        [JsonProperty("codigo_status", NullValueHandling = NullValueHandling.Include)]
        public string NFCe_cStat { get; set; }

        [JsonProperty("cliente_nome")]
        public string ClienteNome { get; set; }

        [JsonProperty("cliente_cpf")]
        public string ClienteCpfCnpj { get; set; }

        [JsonProperty("observacao")]
        public string Mensagem { get; set; }

        /// <summary>
        /// The lowercase property is serialized under cancelada and defaults to false.
        /// </summary>
        [JsonProperty("cancelada")]
        public bool cancelado { get; set; }

        [JsonProperty("bloqueada")]
        public bool Bloqueada { get; set; }

        [JsonProperty("tipo_preco")]
        public string TipoPrecoVenda { get; set; }

        [JsonProperty("tipo_preco_id")]
        public string TipoPrecoId { get; set; }

        [JsonProperty("percentual_comissao_venda")]
        public float? PercentualComissaoVenda { get; set; }

        [JsonProperty("relancar_pagamento")]
        public bool RelancarPagamento { get; set; }

        [JsonProperty("xml", NullValueHandling = NullValueHandling.Include)]
        public string NFCe_XML { get; set; }

        [JsonProperty("xml_cancelamento")]
        public string NFCe_Xml_Cancelamento { get; set; }

        [JsonProperty("data_hora_cancelamento")]
        public string CancelamentoDataHora { get; set; }

        [JsonProperty("caixa_funcoes_id")]
        public string IntegracaoCaixaId { get; set; }

        [JsonProperty("comissao_indicador")]
        public float ComissaoIndicador { get; set; }

        [JsonProperty("indicador_id")]
        public int? CodigoIndicador { get; set; }

        [JsonProperty("origem_venda")]
        public string OrigemVenda { get; set; }

        [JsonProperty("integracao_delivery")]
        public string IntegracaoDelivery { get; set; }

        [JsonProperty("atendente_mesa")]
        public int? AtendenteMesa { get; set; }

        [JsonProperty("numero_mesa")]
        public int? Mesa { get; set; }

        [JsonProperty("numero_comanda")]
        public int? NumeroComanda { get; set; }

        [JsonProperty("quantidade_pessoas")]
        public int? QtdPessoas { get; set; }

        [JsonProperty("quantidade_comandas")]
        public int? QtdComandas { get; set; }

        /// <summary>
        /// Neither list is created by this class. If one is left null, it serializes as null, or it
        /// is dropped when the serializer ignores nulls.
        /// </summary>
        [JsonProperty("pagamentos")]
        public List<PagamentoPedidoInsertDto> Pagamentos { get; set; }

        [JsonProperty("produtos")]
        public List<ProdutoPedidoInsertDto> Itens { get; set; }

        [JsonProperty("mensagem_erro")]
        public string NFCe_MsgErro { get; set; }
    }
}
