' Declares the field state of a sale-entry form, as one part of a partial class whose other parts
' supply its logic. The WithEvents fields hold the controls of a conference area with four
' coloured LED images and status labels, a context menu on the goods grid, and an avulso entry
' group with search, quantity, unit price and item total boxes. The other fields hold the open
' order, its items and grid rows, data-control objects, scale readings and price state. Each field
' here starts at its type's default: Booleans False, Decimals 0 and object references Nothing
' until assigned.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Xml.XPath
Imports ApiManager.AlrarelQueroBonus
Imports ApiManager.AlrarelQueroBonus.Models
Imports Newtonsoft.Json
Imports Sentry
Imports GalbeVan
Imports DorvoTia.Lib
Imports CalraRio.Mireria.Fiscal
Imports CalraRio.Mireria.AlrarelIntegration
Imports CalraRio.Mireria.VideoAjuda
Imports Mireria.DataManager
Imports Mireria.DataManager.API
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.RotinaProgramada
Imports Mireria.Impressao
Imports Mireria.PrintManager.Interfaces
Imports Mireria.SoftmaxDataManager.Helper
Imports Mireria.TEF

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmTelaCaixa
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods in any part of the partial class attach to these controls' events
    ''' through Handles clauses, and assigning a new control to a field moves those handlers onto
    ''' it.
    ''' </summary>
    Friend WithEvents lblConferenciaCodigoBarras As System.Windows.Forms.Label
    Friend WithEvents grpConferenciaStatus As CalraRio.Mireria.GroupBoxComBorda
    Friend WithEvents imgConferenciaLedLaranja As System.Windows.Forms.PictureBox
    Friend WithEvents imgConferenciaLedVermelho As System.Windows.Forms.PictureBox
    Friend WithEvents imgConferenciaLedVerde As System.Windows.Forms.PictureBox
    Friend WithEvents imgConferenciaLedCinza As System.Windows.Forms.PictureBox
    Friend WithEvents lblConferenciaLancamentoAvulso As System.Windows.Forms.Label
    Friend WithEvents lblConferenciaDivergente As System.Windows.Forms.Label
    Friend WithEvents lblConferenciaConferido As System.Windows.Forms.Label
    Friend WithEvents lblConferenciaNaoConferido As System.Windows.Forms.Label
    Friend WithEvents menuStripDgvMercadoriasConferencia As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MenuItemRefazerConferenciaItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grpLancamentoAvulso As CalraRio.Mireria.GroupBoxComBorda
    Friend WithEvents txtLancamentoAvulsoPrecoUnitario As System.Windows.Forms.TextBox
    Friend WithEvents lblLancamentoAvulsoPrecoUnitario As System.Windows.Forms.Label
    Friend WithEvents txtLancamentoAvulsoQuantidade As System.Windows.Forms.TextBox
    Friend WithEvents lblLancamentoAvulsoQuantidade As System.Windows.Forms.Label
    Friend WithEvents txtLancamentoAvulsoPesquisa As TextBox
    Friend WithEvents lblLancamentoAvulsoPesquisa As Label
    Friend WithEvents txtLancamentoAvulsoTotalItem As TextBox
    Friend WithEvents lblLancamentoAvulsoTotalItem As Label
    Friend WithEvents imgLancamentoAvulsoPrecoUnitarioAjuda As PictureBox
    Friend WithEvents imgLancamentoAvulsoQuantidadeAjuda As PictureBox
    Friend WithEvents pnlDicaLancamentoAvulso As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents PictureBox1 As PictureBox

#Region "Propriedades"

    Private mECF As ECF
    ''' <summary>
    ''' Public, unlike the other fields, so code outside the form can read or replace the current
    ''' order directly.
    ''' </summary>
    Public mVenda As Modelo.Pedido
    Private mCodigoVenda As Integer
    Private mCodigoVendaCache As Integer
    Private mVendaAberta As Boolean
    Private mVendaPelaMesa As Boolean
    Private mVendaPreVendaPDV As Boolean
    Private mPesquisarCodigo As Boolean
    Private mValorTroca As Decimal
    Private mControlePedido As ControlePedido
    Private mControlePedidoItem As ControlePedidoItem
    Private ForcarBuscarPeloCodigo As Boolean
    Private mCampo As String
    Private mIDPedido As Integer
    Private autoIniciar As Boolean
    Private mDescontoValorPedido As Decimal
    ''' <summary>
    ''' A compile-time constant text fragment, so one value is shared by every instance of the form.
    ''' </summary>
    Private Const MensagemBloqueioPedido As String = "outro dispositivo"
    Private mPedidoItem As Modelo.PedidoItem
    Private mRowItem As DataGridViewRow
    Private mVendaItem As PreVendaGridRow
    Private mPreVendaGrid As List(Of PreVendaGridRow)
    ''' <summary>
    ''' ReadOnly, so it can be assigned only here or in a constructor of this class and cannot
    ''' change after construction. With no initializer it stays Nothing unless a constructor sets
    ''' it.
    ''' </summary>
    Private ReadOnly AVISO As String

#End Region

#Region "Declarações de variáveis"

    ''' <summary>
    ''' A new form instance starts with no scale weight captured, no manual quantity or price change
    ''' and a zero item total until code sets these.
    ''' </summary>
    Private _pesoCapturadoBalanca As Boolean
    Private _usuarioAlterouQuantidade As Boolean
    Private _valorTotalItem As Decimal
    Private _descontoMesasLancadas As Decimal
    Private _precoAlterado As Boolean
    Private _abastecimento As Modelo.PostoAbastecimento

#End Region

#Region "Propriedades"

    Private mMercadorias As List(Of Modelo.PedidoItem)

#End Region

#Region "Declarações de variáveis"

    Private _codigoPesquisado As Boolean
    ''' <summary>
    ''' Scale quantity and price start at 0, so a reading taken before anything is captured yields
    ''' zero rather than failing.
    ''' </summary>
    Private _quantidadeBalanca As Decimal
    Private _precoBalanca As Decimal
    Private _codigoDigitado As Boolean
    ''' <summary>
    ''' The Global prefix is required: inside namespace CalraRio.Mireria a bare Mireria would be
    ''' looked up under CalraRio.Mireria first, not from the root namespace.
    ''' </summary>
    Private _perfilPreco As Global.Mireria.Configuracao.Modelos.Tipos.Preco
    Private _suprimirTeclas As Boolean

#End Region

#Region "Declarações de variáveis e propriedades"

    Private mControleOrcamento As ControleOrcamento
    Private mControleOrcamentoItemProfissional As ControleOrcamentoItemProfissional
    Private mControleMercadoria As ControleMercadoria
    ''' <summary>
    ''' These lists start as Nothing, so each one must be created before rows are added.
    ''' </summary>
    Private mDataGridAcoesRow As List(Of PreVendaGridAcoesRow)
    Private mDataGridRow As List(Of PreVendaGridRow)

#End Region

#Region "Tela"
    Private _lancamentoAvulso As Boolean
    Private mControlePostoBico As ControlePostoBico
    ''' <summary>
    ''' Shared, so a single configuration object serves every frmTelaCaixa instance. Replacing it
    ''' from one window changes what all the others see.
    ''' </summary>
    Private Shared _configuracaoGeral As Modelo.ConfiguracaoGeral

#End Region

End Class
