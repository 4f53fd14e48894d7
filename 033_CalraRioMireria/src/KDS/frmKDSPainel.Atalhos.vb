' Part of the kitchen display form that sets up the window and turns key presses into the same
' handlers the panel's buttons use. The constructor stores the incoming order list and sizes the
' window to the current screen. The KeyUp handler routes arrow keys to order and item navigation,
' Alt and Ctrl letter combinations to sorting, option and paging handlers, and function keys to
' actions on the selected order tile. The fields below keep the current and previous positions for
' orders, items and combo items, plus the paging state.
Imports System.Threading
Imports CalraRio.Mireria.KDS.Constants
Imports DorvoTia.Lib.Integracoes.KDS
Imports CalraRio.Mireria.KDS.Utils
Imports CalraRio.Mireria.KDS.ViewModels
Imports CalraRio.Mireria.Models
Imports Mireria.Configuracao

Namespace KDS
Partial Public Class frmKDSPainel
    Inherits System.Windows.Forms.Form

#Region "========================  PROPRIEDADES DA CLASSE : "

    Private _ordemIdPedidoAtual As Integer = 0
    Private _ordemIdPedidoUltimo As Integer = 0
    Private _ordemIdItemAtual As Integer = 0
    Private _ordemIdItemUltimo As Integer = 0
    Private _ordemIdItemComboAtual As Integer = 0
    Private _ordemIdItemComboUltimo As Integer = 0
    ''' <summary>
    ''' Read from configuration once, when the form instance is built, because field initializers
    ''' run before the constructor body.
    ''' </summary>
    Private _paginacaoQuantidadePedidos As Integer = MireriaConfig.KDS_QuantidadeDePedidosPorPagina
    Private _paginacaoAtual As Integer = 0
    ''' <summary>
    ''' The page counter starts at 0 and the total at 1, so a fresh panel counts as one page.
    ''' </summary>
    Private _paginacaoTotal As Integer = 1
    Private _tblPanelPedidos As New TableLayoutPanel
#End Region

    Public Sub New(ByVal listaPedidos As List(Of KDSPedidoViewModel))

        ' The title is built before InitializeComponent and also advertises the Ctrl+M and Ctrl+F
        ' shortcuts handled in KeyUp.
        TITULO = String.Format("Mireria Caixa - v{0} | {1} - {2} | CTRL+M - Painel Mesas | CTRL+F - Pesquisar", MireriaConfig.VersaoAplicativo, Service.TITULO, Service.DESCRICAO)

        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        barraTitulo.Titulo = TITULO
        Me.Text = TITULO
        Me._listaPedidosOriginal = listaPedidos
        Me.WindowState = FormWindowState.Normal
        ' WindowState is set to Normal first so that this explicit size, the current screen's
        ' width and height, takes effect.
        Me.Size = New Size(Visao.UtilVisao.GetLarguraTelaAtual(Me), Visao.UtilVisao.GetAlturaTelaAtual(Me))

    End Sub

    Private Sub frmKDSPainel_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        ' Left and Right move between orders, while Down and Up move between the items of the
        ' current order.
        Select Case e.KeyCode
            Case Keys.Left
                NavegarPedidoAnterior()
            Case Keys.Right
                NavegarPedidoProximo()
            Case Keys.Down
                NavegarPedidoItemProximo()
            Case Keys.Up
                NavegarPedidoItemAnterior()
        End Select

        ' Each shortcut is a separate If rather than ElseIf, so every check runs on each key
        ' release and the modifier alone tells Alt+M apart from Ctrl+M.
        If e.Alt And e.KeyCode = Keys.A Then btnOrdenarPadrao_Click(sender, e)
        If e.Alt And e.KeyCode = Keys.G Then btnOrdenarAtrasados_Click(sender, e)
        If e.Alt And e.KeyCode = Keys.M Then btnOrdenarMaiorTempo_Click(sender, e)
        If e.Control And e.KeyCode = Keys.M Then
            ' Using disposes the modal form once it closes.
            Using Frm = New frmBar()
                Frm.ShowDialog(Me)
            End Using
        End If
        If e.Control And e.KeyCode = Keys.F Then
            OpenModalPesquisa(False, "")
        End If

        If e.Alt And e.KeyCode = Keys.K Then btnOrdenarPriorizados_Click(sender, e)

        If e.Alt And e.KeyCode = Keys.E Then btnOpcoesEntregues_Click(sender, e)
        If e.Alt And e.KeyCode = Keys.C Then btnOpcoesCancelados_Click(sender, e)
        If e.Alt And e.KeyCode = Keys.X Then btnOpcoesLimparTela_Click(sender, e)
        If e.Alt And e.KeyCode = Keys.S Then btnOpcoesConfigurar_Click(sender, e)
        If e.Alt And e.KeyCode = Keys.J Then btnOpcoesPriorizar_Click(sender, e)
        If e.Alt And e.KeyCode = Keys.P Then btnOpcoesImprimir_Click(sender, e)

        If e.Alt And e.KeyCode = Keys.I Then btnNavegacaoInicio_Click(sender, e)
        If e.Alt And e.KeyCode = Keys.U Then btnNavegacaoUltima_Click(sender, e)
        If e.KeyCode = Keys.F10 Then btnNavegacaoPaginaAnterior_Click(sender, e)
        If e.KeyCode = Keys.F11 Then btnNavegacaoPaginaProxima_Click(sender, e)

        ' F2, F3, F9 and F12 act on the selected tile, so they are skipped when none is selected;
        ' F3 and F12 reload the panel only if their handler returns True, and F9 confirms only
        ' orders still in EmEspera.
        If _ctlTilePedidoSelecionado IsNot Nothing Then
            If e.KeyCode = Keys.F2 Then UcPedido_Pronto(_ctlTilePedidoSelecionado.Pedido)
            If e.KeyCode = Keys.F3 Then If UcPedido_Entregue(_ctlTilePedidoSelecionado.Pedido) Then CarregarPainel()
            If e.KeyCode = Keys.F9 Then If _ctlTilePedidoSelecionado.Pedido.GetStatusPedido() = Enums.Status.EmEspera Then UcPedido_Confirmar(_ctlTilePedidoSelecionado.Pedido)
            If e.KeyCode = Keys.F12 Then If UcPedido_Desfazer(_ctlTilePedidoSelecionado.Pedido) Then CarregarPainel()
        End If

    End Sub

End Class
End Namespace
