/*
 * Models PedidoPreVenda orders in three shapes: PedidoPreVenda is a paged summary list,
 * PedidoPreVendaCompleta a single full order with itens, pagamentos and cliente, and PedidoTroca
 * pairs item_devolucao lines with a new PedidoVendasInsert in venda. The summary and full rows
 * share many field names but not always their types, so values cannot be copied between them
 * unchanged. PedidoPreVendaCompletaData also derives tipo_preco from tipo_preco_id instead of
 * storing it.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace IntegracaoBriveVo.API.Models.BriveVo.API
{
    public class PedidoPreVenda : ModeloBase<PedidoPreVendaData> { }

    public class PedidoPreVendaData
    {
        public string id { get; set; }
        public string nfe_id { get; set; }
        /// <summary>
        /// faturada is a string here but a bool in PedidoPreVendaCompletaData, while contigencia is
        /// the reverse, a bool here and a string there.
        /// </summary>
        public string faturada { get; set; }
        public string pedido { get; set; }
        public string documento_cliente { get; set; }
        public string cliente_nome { get; set; }
        public string api_guid { get; set; }
        public string tipo_emissao { get; set; }
        public string tipo_ambiente { get; set; }
        public string data_hora_emissao { get; set; }
        public string chave_acesso { get; set; }
        public string mensagem_erro { get; set; }
        public string numero_nfe { get; set; }
        public string serie { get; set; }
        public bool cancelada { get; set; }
        public string numero_protocolo { get; set; }
        public string numero_recibo { get; set; }
        public string digest_value { get; set; }
        public string codigo_status { get; set; }
        public bool contigencia { get; set; }
        public string observacao { get; set; }
        public string valor { get; set; }
        public string api_data_hora_venda { get; set; }
        public string usuario_id { get; set; }
        public string funcionario_id { get; set; }
        /// <summary>
        /// created_at is the only DateTime field in this class; every other date and time is kept
        /// as a string.
        /// </summary>
        public DateTime created_at { get; set; }
        public string usuario_cancelamento_id { get; set; }
        public string data_hora_cancelamento { get; set; }
        public string data_hora_autorizacao { get; set; }
        public bool inutilizada { get; set; }
        public string parent_guid { get; set; }
        public string numero_documento { get; set; }
        public string numero_caixa { get; set; }
        public string tipo_preco { get; set; }
        /// <summary>
        /// caixa_funcoes_id is int? here but long? in the full order and in PedidoTroca, so a value
        /// coming from those may not fit in an int.
        /// </summary>
        public int? caixa_funcoes_id { get; set; }
        public string numero_comanda { get; set; }
        public string numero_mesa { get; set; }
        /// <summary>
        /// numero_pre_venda is a string here and in the full order, while PedidoVendasInsert holds
        /// it as an int.
        /// </summary>
        public string numero_pre_venda { get; set; }
        public bool pendente { get; set; }
    }

    /// <summary>
    /// Single-order reply with the same envelope fields as ModeloBaseSingle but without meta; data
    /// is one PedidoPreVendaCompletaData.
    /// </summary>
    public class PedidoPreVendaCompleta
    {
        public bool valido { get; set; }
        public string JSONResposta { get; set; }
        public int code { get; set; }
        public string message { get; set; }
        public string human { get; set; }
        public PedidoPreVendaCompletaData data { get; set; }
        public double date_sync { get; set; }
    }
    /// <summary>
    /// Full order with nested cliente, itens and pagamentos; none of these is initialised here, so
    /// each stays null until set.
    /// </summary>
    public class PedidoPreVendaCompletaData
    {
        public string id { get; set; }
        public string api_guid { get; set; }
        public string parent_guid { get; set; }
        public string cliente_id { get; set; }
        public string contigencia { get; set; }
        public string tipo_emissao { get; set; }
        public bool cancelada { get; set; }
        public string chave_acesso { get; set; }
        public string numero_nfe { get; set; }
        public string tipo_ambiente { get; set; }
        public string serie { get; set; }
        public string data_hora_emissao { get; set; }
        public string numero_protocolo { get; set; }
        public string numero_recibo { get; set; }
        public string mensagem_erro { get; set; }
        public string codigo_status { get; set; }
        public string data_hora_contingencia { get; set; }
        public string justificativa_contingencia { get; set; }
        public string numero_comanda { get; set; }
        public string numero_mesa { get; set; }
        public string data_hora_venda { get; set; }
        public string data_hora_autorizacao { get; set; }
        public string empresa_id { get; set; }
        public string funcionario_id { get; set; }
        public string usuario_id { get; set; }
        public bool faturada { get; set; }
        public string digest_value { get; set; }
        public string xml { get; set; }
        public string api_data_hora_venda { get; set; }
        public string xml_cancelamento { get; set; }
        public string observacao { get; set; }
        public string cliente_nome { get; set; }
        public string api_cliente_cpf { get; set; }
        /// <summary>
        /// desconto_valor, desconto_percentual, acrescimo_valor, acrescimo_percentual and
        /// percentual_comissao_venda are strings here, while PedidoVendasInsert holds
        /// percentual_comissao_venda as a decimal.
        /// </summary>
        public string desconto_valor { get; set; }
        public string desconto_percentual { get; set; }
        public string acrescimo_valor { get; set; }
        public string acrescimo_percentual { get; set; }
        public string percentual_comissao_venda { get; set; }
        public bool inutilizada { get; set; }
        public string usuario_cancelamento_id { get; set; }
        public string data_hora_cancelamento { get; set; }
        public long? caixa_funcoes_id { get; set; }
        /// <summary>
        /// Customer type comes from a different namespace,
        /// IntegracaoBriveVo.Models.BriveVo.API.
        /// </summary>
        public IntegracaoBriveVo.Models.BriveVo.API.ClientesClientesData cliente { get; set; }
        public List<PedidoPreVendaCompletaDataItem> itens { get; set; }
        public List<PedidoPreVendaCompletaDataPagamento> pagamentos { get; set; }
        public string numero_documento { get; set; }
        /// <summary>
        /// tipo_preco_id is the raw value that the read-only tipo_preco property below maps to a
        /// name.
        /// </summary>
        public string tipo_preco_id { get; set; }
        public string origem_venda { get; set; }
        public string integracao_delivery { get; set; }
        /// <summary>
        /// Computed on each read and has no setter: it looks tipo_preco_id up in a fixed four-entry
        /// table by exact string equality and returns the matching nome, else null. For example,
        /// "3" yields "PrecoC", while "5", "03", " 3" or a null id find no entry, so FirstOrDefault
        /// returns null and the ?. returns null. Unlike PedidoPreVendaData.tipo_preco, this value
        /// cannot be assigned.
        /// </summary>
        public string tipo_preco {
            get
            {
                // The anonymous-type array is rebuilt on every get; its order does not affect the
                // result because the four ids are distinct.
                var range = new[] { new { id = "1", nome = "PrecoA" }, new { id = "2", nome = "PrecoB" }, new { id = "3", nome = "PrecoC" }, new { id = "4", nome = "PrecoD" } };

                var item = range.Where(i => i.id == tipo_preco_id).FirstOrDefault();

                return item?.nome;
            }
        }
        
        public string numero_pre_venda { get; set; }
    }
    public class PedidoPreVendaCompletaDataItem
    {
        /// <summary>
        /// Item ids are int here but strings in PedidoVendasItemInsert, while the money and
        /// quantity values are strings here and decimals there.
        /// </summary>
        public int produto_empresa_grade_id { get; set; }
        public int produto_id { get; set; }
        public string preco { get; set; }
        public string quantidade { get; set; }
        public string desconto_valor_item { get; set; }
        public string acrescimo_valor_item { get; set; }
        public string nome { get; set; }
        public string nome_grade { get; set; }
        public string codigo_barras_grade { get; set; }
        public string valor_liquido { get; set; }
        public string quantidade_troca { get; set; }
        public string percentual_desconto { get; set; }
        public string percentual_acrescimo { get; set; }
        public string valor_liquido_unitario { get; set; }
        public string valor_liquido_total { get; set; }
        public string atendente_item { get; set; }
        public string tipo_promocao { get; set; }
        public string promocao_aplicada { get; set; }
        public string valor_desconto_promocao { get; set; }
        /// <summary>
        /// cobrar_taxa_servico is a string here and a bool in PedidoVendasItemInsert.
        /// </summary>
        public string cobrar_taxa_servico { get; set; }
    }
    public class PedidoPreVendaCompletaDataPagamento
    {
        /// <summary>
        /// valor_parcela is a string while forma_pagamento_id is a long, which matches
        /// PedidoVendasPagamentoInsert.forma_pagamento_id but not its decimal valor_parcela.
        /// </summary>
        public string valor_parcela { get; set; }
        public long forma_pagamento_id { get; set; }
        public string forma_pagamento_nome { get; set; }
        public string guid { get; set; }
        public string vencimento { get; set; }
        public int cartao_credito_id { get; set; }
        public bool pos_habilitar { get; set; }
        public string tp_integra { get; set; }
        public bool cancelado { get; set; }
        public string cnpj_instituicao_financeira { get; set; }
        public string codigo_autorizacao { get; set; }
    }

    /// <summary>
    /// Pairs the item_devolucao lines with a complete new sale in venda; valor_devolvido and
    /// valor_credito are decimals, and caixa_funcoes_id may be null.
    /// </summary>
    public class PedidoTroca
    {
        public int venda_devolucao_id { get; set; }
        public string api_guid_devolucao { get; set; }
        public string api_guid_nova_venda { get; set; }
        public long cliente_id { get; set; }
        public long venda_origem_funcionario_id { get; set; }
        public long usuario_id { get; set; }
        public decimal valor_devolvido { get; set; }
        public decimal valor_credito { get; set; }
        public long? caixa_funcoes_id { get; set; }
        public List<PedidoTrocaItem> item_devolucao { get; set; }
        public PedidoVendasInsert venda { get; set; }
    }

    public class PedidoTrocaItem
    {
        public long produto_id { get; set; }
        public long produto_empresa_grade_id { get; set; }
        /// <summary>
        /// quantidade is a float, holding about seven significant digits, while valor here and
        /// quantidade in PedidoVendasItemInsert are decimals.
        /// </summary>
        public float quantidade { get; set; }
        public decimal valor { get; set; }
    }
}
