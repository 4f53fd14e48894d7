/*
 * Defines the PedidoVendasInsert order header together with its item list of
 * PedidoVendasItemInsert, each of which may hold a composicao list, and its pagamento list of
 * PedidoVendasPagamentoInsert. Ids are mostly long and money values decimal, and several optional
 * references are nullable ints that may be null. The same class is embedded in PedidoTroca.venda.
 */
using System.Collections.Generic;

namespace IntegracaoBriveVo.API.Models.BriveVo.API
{
    public class PedidoVendasInsert
    {
        public string api_guid { get; set; }
        public string api_data_hora_venda { get; set; }
        /// <summary>
        /// empresa_id, usuario_id, funcionario_id and cliente_id are non-nullable longs, so one
        /// left unset is 0 rather than null.
        /// </summary>
        public long empresa_id { get; set; }
        public long usuario_id { get; set; }
        public long funcionario_id { get; set; }
        public long cliente_id { get; set; }
        public string tipo_emissao { get; set; }
        public string tipo_ambiente { get; set; }
        public string chave_acesso { get; set; }
        public string mensagem_erro { get; set; }
        public string numero_nfe { get; set; }
        public string serie { get; set; }
        public string numero_protocolo { get; set; }
        public string numero_recibo { get; set; }
        public string digest_value { get; set; }
        public string codigo_status { get; set; }
        public long api_cliente_id { get; set; }
        public string api_cliente_nome { get; set; }
        public string api_cliente_cpf { get; set; }
        public string observacao { get; set; }
        /// <summary>
        /// api_faturar and cancelada are strings, while bloqueada is a real bool.
        /// </summary>
        public string api_faturar { get; set; }
        public string cancelada { get; set; }
        public string xml_autorizado { get; set; }
        public string xml_cancelamento { get; set; }
        public bool bloqueada { get; set; }
        public decimal percentual_comissao_venda { get; set; }
        /// <summary>
        /// usuario_cancelamento_id is a long, but usuario_lancamento_id is a string.
        /// </summary>
        public long usuario_cancelamento_id { get; set; }
        public string usuario_lancamento_id { get; set; }
        /// <summary>
        /// pagamento and item are not initialised here, so both are null until assigned.
        /// </summary>
        public List<PedidoVendasPagamentoInsert> pagamento { get; set; }
        public List<PedidoVendasItemInsert> item { get; set; }
        public string data_hora_cancelamento { get; set; }

        public string parent_guid { get; set; }

        public string numero_documento { get; set; }

        public string numero_caixa { get; set; }

        /// <summary>
        /// entregador_id, codigo_entregador, codigo_indicador and caixa_funcoes_id are nullable,
        /// while the comissao_entregador and comissao_indicador decimals default to 0.
        /// </summary>
        public int? entregador_id { get; set; }
        public string integracao_delivery { get; set; }

        public string tipo_preco { get; set; }

        public string atendente_mesa { get; set; }

        public int? codigo_entregador { get; set; }
        public decimal comissao_entregador { get; set; }
        public int? codigo_indicador { get; set; }
        public decimal comissao_indicador { get; set; }
        /// <summary>
        /// numero_mesa is an int here but a string in the PedidoPreVenda classes; numero_comanda is
        /// a string in all of them.
        /// </summary>
        public int numero_mesa { get; set; }
        public string numero_comanda { get; set; }

        public string origem_venda { get; set; }
        public int quantidade_pessoas { get; set; }

        public int quantidade_comandas { get; set; }
        public long? caixa_funcoes_id { get; set; }
        public decimal comissao_atendente { get; set; }
        /// <summary>
        /// numero_pre_venda is an int here, while PedidoPreVendaData and PedidoPreVendaCompletaData
        /// hold it as a string.
        /// </summary>
        public  int numero_pre_venda { get; set; }
        public bool relancar_pagamento { get; set; }
    }

    /// <summary>
    /// preco_compra, preco, desconto_valor_item, acrescimo_valor_item, quantidade and both
    /// commissions are decimals, but the two product ids are strings.
    /// </summary>
    public class PedidoVendasItemInsert
    {
        public string produto_empresa_grade_id { get; set; }
        public string produto_id { get; set; }
        public decimal preco_compra { get; set; }
        public decimal preco { get; set; }
        public decimal desconto_valor_item { get; set; }
        public decimal acrescimo_valor_item { get; set; }
        public decimal quantidade { get; set; }
        public decimal comissao { get; set; }
        /// <summary>
        /// atendente_item is an int here but a string in PedidoPreVendaCompletaDataItem.
        /// </summary>
        public int atendente_item { get; set; }
        public decimal comissao_atendente { get; set; }
        public bool cobrar_taxa_servico { get; set; }
        public string tipo_promocao { get; set; }
        public string promocao_aplicada { get; set; }
        public string valor_desconto_promocao { get; set; }
        /// <summary>
        /// The optional composicao list is null unless set, and its entries use int product ids,
        /// not the strings of the parent item.
        /// </summary>
        public List<PedidoVendasItemComposicaoInsert> composicao { get; set; }
    }

    public class PedidoVendasItemComposicaoInsert
    {
        public int produto_empresa_grade_id { get; set; }
        public int produto_id { get; set; }
        public decimal quantidade { get; set; }
    }

    /// <summary>
    /// One flat class holds every payment field, from the recibo_ and cheque_ values to the mfe_
    /// and pos fields; any field not set keeps its default, null for strings and 0 for numbers.
    /// </summary>
    public class PedidoVendasPagamentoInsert
    {
        public string api_codigo_pagamento { get; set; }
        public string api_nome_pagamento { get; set; }
        public decimal valor_parcela { get; set; }
        public decimal valor_recebido { get; set; }
        public string tipo_integracao_cartao { get; set; }
        public string cnpj_credenciadora_cartao { get; set; }
        public string tipo_bandeira_cartao { get; set; }
        public string codigo_autorizacao_cartao { get; set; }
        public string recibo_aid { get; set; }
        public string recibo_arqc { get; set; }
        public string recibo_autorizacao { get; set; }
        public string recibo_cnpj { get; set; }
        public string recibo_nome_loja { get; set; }
        public string recibo_cv { get; set; }
        public string recibo_nsu { get; set; }
        public string recibo_nome_cliente { get; set; }
        public string recibo_numero_terminal { get; set; }
        public string recibo_nome_emissor { get; set; }
        public string recibo_tipo_operacao { get; set; }
        /// <summary>
        /// recibo_valor and recibo_valor_parcela are decimals and recibo_parcelas a long, while
        /// recibo_estorno is a string but recibo_estorno_autorizacao is a decimal.
        /// </summary>
        public decimal recibo_valor { get; set; }
        public decimal recibo_valor_parcela { get; set; }
        public long recibo_parcelas { get; set; }
        public string recibo_softhouse { get; set; }
        public string recibo_bin { get; set; }
        public string recibo_estorno { get; set; }
        public string tipo_outros { get; set; }
        public decimal valor_pagamento { get; set; }
        public decimal recibo_estorno_autorizacao { get; set; }
        /// <summary>
        /// parcelas is an int, set beside the string numero_parcela and vencimento fields and the
        /// calcular_vencimento bool.
        /// </summary>
        public int parcelas { get; set; }
        public string primeiro_vencimento { get; set; }
        public string cheque_banco { get; set; }
        public string cheque_agencia { get; set; }
        public string cheque_conta { get; set; }
        public string cheque_numero { get; set; }
        public string cheque_emitente { get; set; }
        public string cartao_id { get; set; }
        public string vencimento { get; set; }
        public string numero_parcela { get; set; }
        public bool calcular_vencimento { get; set; }
        public long forma_pagamento_id { get; set; }
        public string mfe_codigo_nsu_adquirente { get; set; }
        public string mfe_codigo_autorizacao_adquirente { get; set; }
        public string mfe_instituicao_financeira { get; set; }
        public string mfe_bandeira_cartao { get; set; }
        public string mfe_codigo_nsu_sefaz { get; set; }
        public bool mfe_autorizacao_online { get; set; }

        /// <summary>
        /// pos_id is an int while mfe_pos_id below is a string.
        /// </summary>
        public int pos_id { get; set; }

        public string mfe_id_fechamento { get; set; }
        public string tp_integra { get; set; }
        public string mfe_pos_id { get; set; }
        public bool pos_habilitar { get; set; }
        public string nome_credenciadora_cartao { get; set; }
        public string cnpj_instituicao_financeira { get; set; }
        public string codigo_autorizacao { get; set; }
    }
}
