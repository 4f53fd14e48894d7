/*
 * Plain data classes that Newtonsoft.Json fills from and writes to snake_case JSON. Each
 * JsonProperty attribute binds a JSON key to a C# property whose name may differ.
 * PedidoPreVendaBriveVoDto models a pre-sale order with a nested customer, employee, seller and
 * electronic invoice. PedidoVendaCompletaBriveVoDto models a completed sale that adds product
 * lines and payments. PedidoTotalizadorDto groups sales totals by billing, payment method, origin
 * and cash movements. The classes hold no logic and share no state, and most money and percentage
 * values are strings, so numeric parsing falls to whoever reads them.
 */
using Newtonsoft.Json;
using System;
using System.Collections.Generic;

namespace DorvoTia.Lib.Models.Dtos.BriveVo.Pedido
{
    /// <summary>
    /// Pre-sale order. The nested objects for cliente, funcionario, vendedor and
    /// nota_fiscal_eletronica stay null when their key is absent or null in the JSON, so check them
    /// before dereferencing.
    /// </summary>
    public class PedidoPreVendaBriveVoDto
    {
        [JsonProperty("id")]
        public int ID { get; set; }
        [JsonProperty("api_guid")]
        public string Chave { get; set; }
        [JsonProperty("parent_guid")]
        public string ChaveSMobile { get; set; }
        [JsonProperty("cliente")]
        public ClientePreVendaDto Cliente { get; set; }
        [JsonProperty("funcionario")]
        public FuncionarioPreVendaDto Funcionario { get; set; }
        [JsonProperty("vendedor")]
        public VendedorPreVendaDto Vendedor { get; set; }
        [JsonProperty("nota_fiscal_eletronica")]
        public NotaFiscalEletronicaPreVendaDto NotaFiscalEletronica { get; set; }
        
        /// <summary>
        /// Kept as text from the JSON; no rounding or numeric conversion happens in this class.
        /// </summary>
        [JsonProperty("valor")]
        public string Valor { get; set; }
        /// <summary>
        /// The key cancelada binds to the lowercase property cancelado, and serialization writes it
        /// back under cancelada. Because bool is not nullable, a JSON null here makes
        /// deserialization throw, while a missing key leaves false.
        /// </summary>
        [JsonProperty("cancelada")]
        public bool cancelado { get; set; }
        [JsonProperty("numero_documento")]
        public string NumeroDocumento { get; set; }
        [JsonProperty("data_hora_cancelamento")]
        public string DataHoraCancelamento { get; set; }
        [JsonProperty("integracao_delivery")]
        public string IntegracaoDelivery { get; set; }
        [JsonProperty("pedido")]
        public string Pedido { get; set; }
        /// <summary>
        /// Typed as string here but as int in PedidoVendaCompletaBriveVoDto, so the same key
        /// accepts a JSON null in this class and not in the other.
        /// </summary>
        [JsonProperty("usuario_cancelamento_id")]
        public string UsuarioCancelamentoId { get; set; }
        [JsonProperty("observacao")]
        public string Observacao { get; set; }
        [JsonProperty("api_data_hora_venda")]
        public string ApiDataHoraVenda { get; set; }
        [JsonProperty("device_id")]
        public string DeviceId { get; set; }
        /// <summary>
        /// The key caixa_funcoes_id fills IntegracaoCaixaId. Renaming the property keeps JSON
        /// binding intact, but editing the attribute string breaks it.
        /// </summary>
        [JsonProperty("caixa_funcoes_id")]
        public string IntegracaoCaixaId { get; set; }
        /// <summary>
        /// numero_comanda binds to NumeroChamada, so search by the JSON key when tracing this
        /// value.
        /// </summary>
        [JsonProperty("numero_comanda")]
        public string NumeroChamada { get; set; }
        [JsonProperty("numero_mesa")]
        public string Mesa { get; set; }
        [JsonProperty("origem_venda")]
        public string OrigemVenda { get; set; }
        [JsonProperty("numero_caixa")]
        public string NumeroCaixa { get; set; }
        /// <summary>
        /// Non-nullable int: a missing key leaves 0 and a JSON null makes Newtonsoft throw, unlike
        /// the string fields around it.
        /// </summary>
        [JsonProperty("quantidade_pessoas")]
        public int QuantidadePessoas { get; set; }
        [JsonProperty("quantidade_comandas")]
        public int QuantidadeComandas { get; set; }
        [JsonProperty("comissao_indicador")]
        public string ComissaoIndicador { get; set; }
        [JsonProperty("indicador_id")]
        public string IndicadorId { get; set; }
        [JsonProperty("comissao_entregador")]
        public string ComissaoEntregador { get; set; }
        [JsonProperty("entregador_id")]
        public string EntregadorId { get; set; }
        [JsonProperty("atendente_mesa")]
        public string AtendenteMesa { get; set; }
        [JsonProperty("numero_pre_venda")]
        public string PreVendaNumero { get; set; }
        /// <summary>
        /// Deserialized as DateTime, so a missing key leaves DateTime.MinValue. The same key is a
        /// plain string in the VendaCompleta classes.
        /// </summary>
        [JsonProperty("created_at")]
        public DateTime CreatedAt { get; set; }
    }

    /// <summary>
    /// Minimal customer view for a pre-sale. Here nome binds to RazaoSocial and documento binds to
    /// CNPJ, whereas ClienteVendaCompletaDto binds nome to NomeFantasia.
    /// </summary>
    public class ClientePreVendaDto
    {
        [JsonProperty("id")]
        public int ID { get; set; }
        [JsonProperty("nome")]
        public string RazaoSocial { get; set; }
        [JsonProperty("documento")]
        public string CNPJ { get; set; }
        [JsonProperty("created_at")]
        public DateTime CreatedAt { get; set; }
    }

    public class FuncionarioPreVendaDto
    {
        [JsonProperty("id")]
        public int Id { get; set; }
        [JsonProperty("nome")]
        public string Nome { get; set; }

        [JsonProperty("created_at")]
        public DateTime CreatedAt { get; set; }
    }

    /// <summary>
    /// The id key fills VendedorID rather than Id as in FuncionarioPreVendaDto, so code reading
    /// either id must use the matching property name.
    /// </summary>
    public class VendedorPreVendaDto
    {
        [JsonProperty("id")]
        public int VendedorID { get; set; }
        [JsonProperty("nome")]
        public string Nome { get; set; }
        [JsonProperty("created_at")]
        public DateTime CreatedAt { get; set; }
    }

    /// <summary>
    /// Invoice data attached to a pre-sale. Its dates and flags are nullable, so a JSON null or a
    /// missing key yields null rather than an exception or a default false.
    /// </summary>
    public class NotaFiscalEletronicaPreVendaDto
    {
        [JsonProperty("id")]
        public int Id { get; set; }
        [JsonProperty("chave_acesso")]
        public string ChaveAcesso { get; set; }
        [JsonProperty("numero")]
        public string Numero { get; set; }
        [JsonProperty("numero_recibo")]
        public string NumeroRecibo { get; set; }
        [JsonProperty("tipo_ambiente")]
        public string TipoAmbiente { get; set; }
        [JsonProperty("tipo_emissao")]
        public string TipoEmissao { get; set; }
        [JsonProperty("data_hora_emissao")]
        public DateTime? DataHoraEmissao { get; set; }
        [JsonProperty("data_hora_autorizacao")]
        public DateTime? DataHoraAutorizacao { get; set; }
        [JsonProperty("serie")]
        public string Serie { get; set; }
        [JsonProperty("numero_protocolo")]
        public string NumeroProtocolo { get; set; }
        [JsonProperty("digest_value")]
        public string DigestValue { get; set; }
        [JsonProperty("codigo_status")]
        public string CodigoStatus { get; set; }
        [JsonProperty("faturada")]
        public bool? Faturada { get; set; }
        [JsonProperty("contingencia")]
        public bool? Contingencia { get; set; }
        [JsonProperty("cancelada")]
        public bool? Cancelada { get; set; }
        [JsonProperty("inutilizada")]
        public bool? Inutilizada { get; set; }
        [JsonProperty("mensagem_erro")]
        public string MensagemErro { get; set; }
        [JsonProperty("sat_equipamento_serie")]
        public string SatEquipamentoSerie { get; set; }
        [JsonProperty("sat_assinatura_qr_code")]
        public string SatAssinaturaQrCode { get; set; }
    }

    /// <summary>
    /// Sales summary. Every property uses NullValueHandling.Ignore: on reading, a JSON null is
    /// skipped and the property keeps its default (null for objects and lists), and on writing,
    /// null properties are left out instead of being emitted as null.
    /// </summary>
    public class PedidoTotalizadorDto
    {
        [JsonProperty("vendas_faturamento_total", NullValueHandling = NullValueHandling.Ignore)] public VendasFaturamentoTotal vendas_faturamento_total { get; set; }
        [JsonProperty("vendas_forma_pagamento", NullValueHandling = NullValueHandling.Ignore)] public List<VendasFormaPagamento> vendas_forma_pagamento { get; set; }
        [JsonProperty("vendas_origem", NullValueHandling = NullValueHandling.Ignore)] public List<VendasOrigem> vendas_origem { get; set; }
        [JsonProperty("movimentacoes_caixa", NullValueHandling = NullValueHandling.Ignore)] public MovimentacoesCaixa movimentacoes_caixa { get; set; }
    }

    /// <summary>
    /// Name and value pair used as one breakdown line inside VendasFormaPagamento.detalhamento.
    /// </summary>
    public class Detalhamento
    {
        [JsonProperty("nome", NullValueHandling = NullValueHandling.Ignore)] public string nome { get; set; }
        [JsonProperty("valor", NullValueHandling = NullValueHandling.Ignore)] public string valor { get; set; }
    }

    /// <summary>
    /// Cash inflows and outflows as text; both stay null when absent.
    /// </summary>
    public class MovimentacoesCaixa
    {
        [JsonProperty("entradas", NullValueHandling = NullValueHandling.Ignore)] public string entradas { get; set; }
        [JsonProperty("saidas", NullValueHandling = NullValueHandling.Ignore)] public string saidas { get; set; }
    }

    /// <summary>
    /// Sales totals. For the two int counts, NullValueHandling.Ignore makes a JSON null leave 0
    /// instead of failing, so total_quantidade_vendas: null reads as 0. They are always written on
    /// output because an int is never null.
    /// </summary>
    public class VendasFaturamentoTotal
    {
        [JsonProperty("total_valor_venda_liquido", NullValueHandling = NullValueHandling.Ignore)] public string total_valor_venda_liquido { get; set; }
        [JsonProperty("total_valor_desconto", NullValueHandling = NullValueHandling.Ignore)] public string total_valor_desconto { get; set; }
        [JsonProperty("total_valor_taxa_servico", NullValueHandling = NullValueHandling.Ignore)] public string total_valor_taxa_servico { get; set; }
        [JsonProperty("total_valor_taxa_entrega", NullValueHandling = NullValueHandling.Ignore)] public string total_valor_taxa_entrega { get; set; }
        [JsonProperty("total_quantidade_vendas", NullValueHandling = NullValueHandling.Ignore)] public int total_quantidade_vendas { get; set; }
        [JsonProperty("total_quantidade_pessoas", NullValueHandling = NullValueHandling.Ignore)] public int total_quantidade_pessoas { get; set; }
    }

    /// <summary>
    /// Totals for one payment method. quantidade is an int here but a string in VendasOrigem, so
    /// the same key has different types in the two classes.
    /// </summary>
    public class VendasFormaPagamento
    {
        [JsonProperty("nome", NullValueHandling = NullValueHandling.Ignore)] public string nome { get; set; }
        [JsonProperty("quantidade", NullValueHandling = NullValueHandling.Ignore)] public int quantidade { get; set; }
        [JsonProperty("valor", NullValueHandling = NullValueHandling.Ignore)] public string valor { get; set; }
        /// <summary>
        /// Optional breakdown list that is null, not empty, when the key is absent.
        /// </summary>
        [JsonProperty("detalhamento", NullValueHandling = NullValueHandling.Ignore)] public List<Detalhamento> detalhamento { get; set; }
    }

    /// <summary>
    /// Totals per sale origin, with the count kept as a string along with the amount.
    /// </summary>
    public class VendasOrigem
    {
        [JsonProperty("origem", NullValueHandling = NullValueHandling.Ignore)] public string origem { get; set; }
        [JsonProperty("quantidade", NullValueHandling = NullValueHandling.Ignore)] public string quantidade { get; set; }
        [JsonProperty("total", NullValueHandling = NullValueHandling.Ignore)] public string total { get; set; }
    }

    /// <summary>
    /// Completed sale with product lines and payments. Unlike the pre-sale class, usuario_id,
    /// usuario_cancelamento_id, caixa_funcoes_id, indicador_id, entregador_id and the two codigo_
    /// keys are non-nullable ints, so a JSON null in any of them throws, while a missing key leaves
    /// 0.
    /// </summary>
    public class PedidoVendaCompletaBriveVoDto
    {
        [JsonProperty("id")]
        public int ID { get; set; }
        [JsonProperty("api_guid")]
        public string Chave { get; set; }        
        [JsonProperty("parent_guid")]
        public string ChaveSMobile { get; set; }
        [JsonProperty("cliente")]
        public ClienteVendaCompletaDto Cliente { get; set; }
        [JsonProperty("funcionario")]
        public FuncionarioVendaCompletaDto Funcionario { get; set; }
        /// <summary>
        /// The vendedor key is read with FuncionarioVendaCompletaDto, which has the same three keys
        /// as VendedorVendaCompletaDto and puts the id in VendedorID.
        /// </summary>
        [JsonProperty("vendedor")]
        public FuncionarioVendaCompletaDto Vendedor { get; set; }
        [JsonProperty("nota_fiscal_eletronica")]
        public NotaFiscalEletronicaVendaCompletaDto NotaFiscalEletronica { get; set; }
        /// <summary>
        /// The key produtos binds to Itens. Both lists are null, not empty, when their key is
        /// absent, so check for null before iterating.
        /// </summary>
        [JsonProperty("produtos")]
        public List<ProdutoVendaCompletaDto> Itens { get; set; }        
        [JsonProperty("pagamentos")]
        public List<PagamentoVendaCompletaDto> Pagamentos { get; set; }        
        [JsonProperty("valor")]
        public string Valor { get; set; }
        /// <summary>
        /// api_cliente_cpf binds to NFCe_Documento, which is kept apart from the document held in
        /// Cliente.CNPJ.
        /// </summary>
        [JsonProperty("api_cliente_cpf")]
        public string NFCe_Documento { get; set; }
        /// <summary>
        /// Discount and surcharge each arrive as an absolute value and a percentage, all kept as
        /// text; nothing here checks that the two agree.
        /// </summary>
        [JsonProperty("desconto_valor")]
        public string DescontoValor { get; set; }
        [JsonProperty("desconto_percentual")]
        public string DescontoPercentual { get; set; }
        [JsonProperty("acrescimo_valor")]
        public string AcrescimoValor { get; set; }
        [JsonProperty("acrescimo_percentual")]
        public string AcrescimoPercentual { get; set; }
        [JsonProperty("percentual_comissao_venda")]
        public string PercentualComissaoVenda { get; set; }
        /// <summary>
        /// usuario_id binds to UsuarioCaixaCod.
        /// </summary>
        [JsonProperty("usuario_id")]
        public int UsuarioCaixaCod { get; set; }
        [JsonProperty("cancelada")]
        public bool cancelado { get; set; }
        [JsonProperty("numero_documento")]
        public string NumeroDocumento { get; set; }
        /// <summary>
        /// Named CancelamentoDataHora here, while the pre-sale class uses DataHoraCancelamento for
        /// the same key.
        /// </summary>
        [JsonProperty("data_hora_cancelamento")]
        public string CancelamentoDataHora { get; set; }
        [JsonProperty("integracao_delivery")]
        public string IntegracaoDelivery { get; set; }
        [JsonProperty("pedido")]
        public string Pedido { get; set; }
        [JsonProperty("usuario_cancelamento_id")]
        public int UsuarioCancelamentoId { get; set; }
        [JsonProperty("observacao")]
        public string Observacao { get; set; }
        [JsonProperty("api_data_hora_venda")]
        public string ApiDataHoraVenda { get; set; }
        [JsonProperty("device_id")]
        public string DeviceId { get; set; }
        [JsonProperty("caixa_funcoes_id")]
        public int IntegracaoCaixaId { get; set; }
        [JsonProperty("numero_comanda")]
        public string NumeroChamada { get; set; }
        [JsonProperty("numero_mesa")]
        public string Mesa { get; set; }
        [JsonProperty("origem_venda")]
        public string OrigemVenda { get; set; }
        [JsonProperty("numero_caixa")]
        public string NumeroCaixa { get; set; }
        [JsonProperty("quantidade_pessoas")]
        public int QuantidadePessoas { get; set; }
        [JsonProperty("quantidade_comandas")]
        public int QuantidadeComandas { get; set; }
        [JsonProperty("comissao_indicador")]
        public string ComissaoIndicador { get; set; }
        /// <summary>
        /// indicador_id and codigo_indicador are separate int keys. Both default to 0 when absent,
        /// which is indistinguishable from an id of zero.
        /// </summary>
        [JsonProperty("indicador_id")]
        public int IndicadorId { get; set; }
        [JsonProperty("codigo_indicador")]
        public int CodigoIndicador { get; set; }
        [JsonProperty("comissao_entregador")]
        public string ComissaoEntregador { get; set; }
        [JsonProperty("entregador_id")]
        public int EntregadorId { get; set; }
        [JsonProperty("codigo_entregador")]
        public int CodigoEntregador { get; set; }
        [JsonProperty("atendente_mesa")]
        public string AtendenteMesa { get; set; }
        [JsonProperty("numero_pre_venda")]
        public string PreVendaNumero { get; set; }
        /// <summary>
        /// String rather than DateTime as in PedidoPreVendaBriveVoDto, so any date comparison needs
        /// an explicit parse by the reader.
        /// </summary>
        [JsonProperty("created_at")]
        public string CreatedAt { get; set; }
    }

    /// <summary>
    /// Full customer record for a completed sale. Here nome binds to NomeFantasia, razao_social
    /// binds to RazaoSocial, and cpf_cnpj fills CNPJ whatever kind of document it carries.
    /// </summary>
    public class ClienteVendaCompletaDto
    {
        [JsonProperty("id")]
        public int ID { get; set; }
        [JsonProperty("pessoa")]
        public string TipoPessoa { get; set; }
        [JsonProperty("cpf_cnpj")]
        public string CNPJ { get; set; }
        [JsonProperty("inscricao_estadual")]
        public string IE { get; set; }
        [JsonProperty("inscricao_municipal")]
        public string InscricaoMunicipal { get; set; }
        [JsonProperty("rg")]
        public string RG { get; set; }
        [JsonProperty("nome")]
        public string NomeFantasia { get; set; }
        [JsonProperty("razao_social")]
        public string RazaoSocial { get; set; }
        [JsonProperty("data_fundacao")]
        public string DataFundacao { get; set; }
        [JsonProperty("data_nascimento")]
        public string DataNascimento { get; set; }
        /// <summary>
        /// area_id, funcionario_id, tipo_cliente_id, tabela_preco_id and cliente_administradora_id
        /// are non-nullable ints, so a JSON null throws and a missing key leaves 0.
        /// </summary>
        [JsonProperty("area_id")]
        public int AreaId { get; set; }
        [JsonProperty("funcionario_id")]
        public int FuncionarioId { get; set; }
        [JsonProperty("tipo_cliente_id")]
        public int TipoClienteId { get; set; }
        [JsonProperty("tipo_preco")]
        public string TipoPrecoVenda { get; set; }
        [JsonProperty("foto")]
        public string Foto { get; set; }
        /// <summary>
        /// Non-nullable flags: a missing key reads as false, meaning neither blocked nor
        /// deactivated.
        /// </summary>
        [JsonProperty("bloqueado")]
        public bool Bloqueado { get; set; }
        [JsonProperty("desativado")]
        public bool Desativado { get; set; }
        [JsonProperty("observacao")]
        public string Observacao { get; set; }
        [JsonProperty("api_guid")]
        public string ApiGuid { get; set; }
        [JsonProperty("contribuinte_icms")]
        public string ContribuinteIcms { get; set; }
        [JsonProperty("indicador_finalidade")]
        public string IndicadorFinalidade { get; set; }
        [JsonProperty("detalhe_financeiro")]
        public string DetalheFinanceiro { get; set; }
        [JsonProperty("limite_credito")]
        public string LimiteCredito { get; set; }
        [JsonProperty("tabela_preco_id")]
        public int TabelaPrecoId { get; set; }
        [JsonProperty("id_estrangeiro")]
        public string IdEstrangeiro { get; set; }
        [JsonProperty("cliente_administradora_id")]
        public int ClienteAdministradoraId { get; set; }
        [JsonProperty("created_at")]
        public string CreatedAt { get; set; }
    }

    /// <summary>
    /// Shape used for both funcionario and vendedor in PedidoVendaCompletaBriveVoDto; the id lands
    /// in VendedorID even when the object is the employee.
    /// </summary>
    public class FuncionarioVendaCompletaDto
    {
        [JsonProperty("id")]
        public int VendedorID { get; set; }
        [JsonProperty("nome")]
        public string Nome { get; set; }
        [JsonProperty("created_at")]
        public string CreatedAt { get; set; }
    }

    /// <summary>
    /// Same keys and property names as FuncionarioVendaCompletaDto.
    /// </summary>
    public class VendedorVendaCompletaDto
    {
        [JsonProperty("id")]
        public int VendedorID { get; set; }
        [JsonProperty("nome")]
        public string Nome { get; set; }
        [JsonProperty("created_at")]
        public string CreatedAt { get; set; }
    }

    /// <summary>
    /// Invoice data for a completed sale, with NFCe_ prefixed names for several keys. Unlike the
    /// pre-sale invoice, faturada, contingencia and cancelada are non-nullable bool here, so a JSON
    /// null in them throws, while inutilizada still accepts null.
    /// </summary>
    public class NotaFiscalEletronicaVendaCompletaDto
    {
        [JsonProperty("id")]
        public int ID { get; set; }
        [JsonProperty("chave_acesso")]
        public string NFCe_Chave { get; set; }
        [JsonProperty("numero")]
        public string NumeroCupomFiscal { get; set; }
        [JsonProperty("numero_recibo")]
        public string NFCe_Recibo { get; set; }
        [JsonProperty("tipo_ambiente")]
        public string NFCe_tpAmb { get; set; }
        [JsonProperty("tipo_emissao")]
        public string NFCe_TipoEmissao { get; set; }
        [JsonProperty("data_hora_emissao")]
        public DateTime? DataHoraEmissao { get; set; }
        [JsonProperty("data_hora_autorizacao")]
        public DateTime? DataHoraAutorizacao { get; set; }
        [JsonProperty("serie")]
        public string NFCe_Serie { get; set; }
        [JsonProperty("numero_protocolo")]
        public string NFCe_ProtocoloInterno { get; set; }
        [JsonProperty("digest_value")]
        public string NFCe_DigestValue { get; set; }
        [JsonProperty("codigo_status")]
        public string NFCe_cStat { get; set; }
        [JsonProperty("faturada")]
        public bool Faturada { get; set; }
        [JsonProperty("contingencia")]
        public bool Contingencia { get; set; }
        [JsonProperty("cancelada")]
        public bool Cancelada { get; set; }
        [JsonProperty("inutilizada")]
        public bool? Inutilizada { get; set; }
        [JsonProperty("mensagem_erro")]
        public string NFCe_MsgErro { get; set; }
        [JsonProperty("sat_equipamento_serie")]
        public string SatEquipamentoSerie { get; set; }
        [JsonProperty("sat_assinatura_qr_code")]
        public string SatAssinaturaQrCode { get; set; }
        [JsonProperty("justificativa_contingencia")]
        public string JustificativaContingencia { get; set; }
        /// <summary>
        /// Invoice XML and cancellation XML are held as raw strings; this class does no parsing or
        /// validation.
        /// </summary>
        [JsonProperty("xml")]
        public string NFCe_XML { get; set; }
        [JsonProperty("xml_cancelamento")]
        public string NFCe_Xml_Cancelamento { get; set; }
    }

    /// <summary>
    /// One product line of a completed sale. Prices, quantities, discounts and totals are strings,
    /// ids are ints, and the two flags are bools that default to false when absent.
    /// </summary>
    public class ProdutoVendaCompletaDto
    {
        [JsonProperty("nome")]
        public string Nome { get; set; }
        [JsonProperty("nome_grade")]
        public string NomeGrade { get; set; }
        [JsonProperty("quantidade_troca")]
        public string QuantidadeTroca { get; set; }
        [JsonProperty("produto_empresa_grade_id")]
        public int ProdutoEmpresaGradeId { get; set; }
        [JsonProperty("produto_id")]
        public int ProdutoId { get; set; }
        [JsonProperty("preco")]
        public string Preco { get; set; }
        [JsonProperty("preco_compra")]
        public string PrecoCompra { get; set; }
        [JsonProperty("quantidade")]
        public string Quantidade { get; set; }
        [JsonProperty("desconto_valor_item")]
        public string DescontoValorItem { get; set; }
        [JsonProperty("acrescimo_valor_item")]
        public string AcrescimoValorItem { get; set; }
        [JsonProperty("codigo_barras_grade")]
        public string CodigoBarrasGrade { get; set; }
        [JsonProperty("codigo_barras_produto")]
        public string CodigoBarrasProduto { get; set; }
        [JsonProperty("percentual_desconto")]
        public string DescontoPercentual { get; set; }
        [JsonProperty("percentual_acrescimo")]
        public string PercentualAcrescimo { get; set; }
        /// <summary>
        /// valor_inicial, valor_liquido_unitario and valor_liquido_total arrive already computed.
        /// This class derives none of them, so changing Preco or Quantidade leaves them as they
        /// were.
        /// </summary>
        [JsonProperty("valor_inicial")]
        public string ValorInicial { get; set; }
        [JsonProperty("valor_liquido_unitario")]
        public string ValorLiquidoUnitario { get; set; }
        [JsonProperty("valor_liquido_total")]
        public string ValorLiquidoTotal { get; set; }
        [JsonProperty("atendente_item")]
        public string AtendenteItemID { get; set; }
        [JsonProperty("comissao_atendente")]
        public string ComissaoAtendente { get; set; }
        [JsonProperty("cobrar_taxa_servico")]
        public bool CobrarTaxaServico { get; set; }
        /// <summary>
        /// promocao_aplicada binds to TemPromocao; ValorDescontoPromocao and TipoPromocao carry the
        /// related promotion details.
        /// </summary>
        [JsonProperty("promocao_aplicada")]
        public bool TemPromocao { get; set; }
        [JsonProperty("valor_desconto_promocao")]
        public string ValorDescontoPromocao { get; set; }
        [JsonProperty("tipo_promocao")]
        public string TipoPromocao { get; set; }
    }
}
