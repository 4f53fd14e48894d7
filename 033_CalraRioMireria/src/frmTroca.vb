Imports Mireria.Configuracao.Modelos.Tipos
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports PrintManager

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmTroca
    Inherits System.Windows.Forms.Form

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents DataGridViewTextBoxColumn19 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn20 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn21 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnPagarDiferenca As System.Windows.Forms.Button
    Friend WithEvents btnSalvaCredito As System.Windows.Forms.Button
    Friend WithEvents btnDevolverValor As System.Windows.Forms.Button
    Friend WithEvents pnlmain As System.Windows.Forms.Panel
    Friend WithEvents pnldadosvenda As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPesquisarMercadoria As System.Windows.Forms.TextBox
    Friend WithEvents txtPesquisarMercadoriaVendida As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents barraTitulo As Global.Alrarel.BarraDeTitulo.BarraTitulo
    Friend WithEvents CodigoVendido As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ref As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DescricaoVendido As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Tamanho As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Cor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents QuantidadeVendido As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrecoVendido As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Serial As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IDVendido As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvMercadorias As System.Windows.Forms.DataGridView
    Friend WithEvents lbF2Pesquisa As System.Windows.Forms.Label
    Friend WithEvents lbF1Pesquisa As System.Windows.Forms.Label
    Friend WithEvents CodigoMercadoria As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Referencia As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Mercadoria As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Quantidade As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents QtdDevolvida As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents QtdDevolver As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrecoVenda As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Total As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TamanhoTrocado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CorTrocado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SerialTrocado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn

    Private pedidoOrigemTroca As Pedido
    Private pedidoNovo As Pedido
    Private controleVenda As ControlePedido
    ''' <summary>
    ''' Nothing until assigned, so any use before then receives Nothing instead of text.
    ''' </summary>
    Private cnx As String
    Private controleMercadoria As Global.Mireria.DataManager.Controle.ControleMercadoria
    Private ControleMercadoriaLoja As Global.Mireria.DataManager.Controle.ControleMercadoriaLoja
    Private controleItem As ControlePedidoItem
    ''' <summary>
    ''' These are column positions, not column names. Moving or inserting a column in the designer
    ''' makes them read a different cell, so all three must be updated together.
    ''' </summary>
    Private Const INDEX_COLUNA_DEVOLVIDA As Integer = 4
    Private Const INDEX_COLUNA_DEVOLVER As Integer = 5
    Private Const INDEX_COLUNA_QUANTIDADE As Integer = 3
    Private Const PAGAR_DIFERENCA As String = "PAGAR DIFERENÇA"
    Private Const DEVOLVER_VALOR As String = "DEVOLVER VALOR"
    Private Const SALVAR_CREDITO As String = "SALVAR CRÉDITO"
    Private Const MODO_AVULSO As String = "AVULSO"
    ''' <summary>
    ''' Holds DateTime.MinValue until assigned, so an unset registration time reads as the minimum
    ''' date rather than Nothing.
    ''' </summary>
    Private dataRegistro As DateTime
    Private mMercadoria As Global.Mireria.DataManager.Modelo.Mercadoria
    Private mMercadoriaAvulso As Global.Mireria.DataManager.Modelo.Mercadoria
    Private mMercadoriaLoja As Global.Mireria.DataManager.Modelo.MercadoriaLoja
    Private mMercadoriaAvulsoLoja As Global.Mireria.DataManager.Modelo.MercadoriaLoja
    ''' <summary>
    ''' Unlike the two keyed dictionaries below, a List accepts the same item more than once and
    ''' keeps insertion order.
    ''' </summary>
    Private listaMercadorias As List(Of PedidoItem)
    ''' <summary>
    ''' With String keys, each key holds one item. Dictionary.Add throws on a repeated key, while
    ''' the indexer silently overwrites the earlier item.
    ''' </summary>
    Private listaVendidos As Dictionary(Of String, PedidoItem)
    ''' <summary>
    ''' Same key rules as listaVendidos: one item per key, Add throws on a repeat, the indexer
    ''' overwrites.
    ''' </summary>
    Private listaTrocados As Dictionary(Of String, PedidoItem)
    Private chaveVendaTroca As String
    ''' <summary>
    ''' Friend, so any class in the assembly can read or overwrite these totals. Each is 0 until
    ''' assigned.
    ''' </summary>
    Friend ValorTroca As Decimal
    Friend ValorVendido As Decimal
    Friend ValorSaldo As Decimal
    ''' <summary>
    ''' False by default, as are bloquearCalculo and TabelaSelecionada, until code sets them.
    ''' </summary>
    Private pararPesquisa As Boolean
    Private mTabela As Global.Mireria.Configuracao.Modelos.Tipos.Preco
    ''' <summary>
    ''' Starts at 0, as does IDVendaOriginal. The field alone cannot tell 0 apart from a value never
    ''' set.
    ''' </summary>
    Private idVendedor As Integer
    Private bloquearCalculo As Boolean
    Private mPedidoDevolucao As Pedido
    Private mClienteSelecionado As Cliente
    Private IDVendaOriginal As Long
    Private TabelaSelecionada As Boolean
    Private Const QUANTIDADE_CARACTERES As Integer = 48
    Private Const TAMANHO_FONTE As Integer = 8
    ''' <summary>
    ''' Dim at class level declares a Private field. It stays Nothing until a table is assigned.
    ''' </summary>
    Dim DtTableMercadoria As DataTable
    Private mDriver As Global.Mireria.DataManager.Driver.Driver(Of Object)
    ''' <summary>
    ''' Handlers run synchronously inside RaiseEvent, so a slow or throwing handler delays or breaks
    ''' the code that raised it. With no handler attached, RaiseEvent does nothing.
    ''' </summary>
    Public Event onValorAlterado As onValorAlteradoEventHandler
    Private mControleCliente As ControleCliente

    Dim mControleConfiguracaoGeral As ControleConfiguracaoGeral
    Private listaLinhasCabecalho As List(Of LinhaCabecalho)
    Private listaLinhas As List(Of LinhaImpressao)
    Private trocaBrivevoPagarDiferenca As Pedido
    Private mControleMercadoria As Global.Mireria.DataManager.Controle.ControleMercadoria
    Private mControleMercadoriaLoja As Global.Mireria.DataManager.Controle.ControleMercadoriaLoja
End Class
