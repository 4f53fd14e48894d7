' A kitchen-display user control shows one combo sub-item as a row with status buttons and moves
' it through the statuses. On load it saves the original panel and label colours, paints the
' controls from the item's status, and wires clicks on the label, the main panel and the control
' itself to select the item on the parent form. Each status button, and the F5/F6/F7 keys, hands
' the change to the parent form, which returns an updated view model or Nothing. When the result
' is not Nothing, the control replaces its item, reselects it and repaints. Because Option Compare
' Text is on, string comparisons here, such as the Tag checks, ignore case.
Option Compare Text

Imports CalraRio.Mireria.KDS.Utils
Imports CalraRio.Mireria.KDS.Utils.Enums
Imports System.Drawing
Imports CalraRio.Mireria.KDS.ViewModels
Imports Mireria.Configuracao

Namespace KDS.Components
Public Class UC_KDSTilePedidoItemComboItem

    Private _item As KDSPedidoItemViewModel
    Private _frmParent As frmKDSPainel
    ''' <summary>
    ''' Saved in Load before any status styling runs, so the Pronto case can restore the colours
    ''' that the Entregue or Cancelado styling replaced.
    ''' </summary>
    Private _corFundoOriginal As Color
    Private _corNomeOriginal As Color

    Public ReadOnly Property Item As KDSPedidoItemViewModel
        Get
            Return _item
        End Get
    End Property

    ''' <summary>
    ''' Selected rows get 4 extra pixels on the left and 1 on the right. With 8 orders per page,
    ''' that means Padding(4,0,35,0) against Padding(0,0,34,0). With any other page size, the right
    ''' padding drops to 11 or 10.
    ''' </summary>
    Public WriteOnly Property Selecionado As Boolean
        Set(value As Boolean)
            Me.BackColor = IIf(value = True, Constants.COR_SELECIONADO, Color.Transparent)
            Me.Padding = IIf(value = True, New Padding(4, 0, 35, 0), New Padding(0, 0, 34, 0))

            If MireriaConfig.KDS_QuantidadeDePedidosPorPagina <> 8 Then
                Me.Padding = IIf(value = True, New Padding(4, 0, 11, 0), New Padding(0, 0, 10, 0))
            End If
        End Set
    End Property

    Public Sub New(kdsComboItem As KDSPedidoItemViewModel, frmParent As frmKDSPainel, Optional backColorParent As Color = Nothing)
        InitializeComponent()
        _item = kdsComboItem
        ' When no colour is passed, the optional parameter yields the default Color structure.
        Me.BackColor = backColorParent
        _frmParent = frmParent
    End Sub

    ''' <summary>
    ''' Runs on load and again after every successful status change. It first resets all three
    ''' buttons to the waiting colour, so only the current status's button keeps a highlight. The
    ''' Pronto case undoes the text, Tag, colours and hidden buttons that Entregue or Cancelado set,
    ''' which lets a repaint after an undo bring the row back to normal.
    ''' </summary>
    Private Sub SetPropriedadeDosControles()
        lblNome.Text = $"{_item.Quantidade}x {_item.Descricao}"

        Dim bColorEspera As Color = Utils.Util.GetStatusColor(Status.EmEspera)
        btnEmPreparo.BackColor = bColorEspera
        btnPronto.BackColor = bColorEspera
        btnEntregue.BackColor = bColorEspera

        ' Any status not listed here keeps only the reset above.
        Select Case _item.Status
            Case Status.EmPreparo
                btnEmPreparo.BackColor = Utils.Util.GetStatusColor(_item.Status)
                imgEmPreparo.Visible = True
            Case Status.Pronto
                btnPronto.BackColor = Utils.Util.GetStatusColor(_item.Status)
                imgPronto.Visible = True
                btnPronto.Text = "F6 Pronto"
                btnPronto.Tag = Nothing
                btnPronto.ForeColor = Color.White
                pnlBackGround.BackColor = _corFundoOriginal
                lblNome.ForeColor = _corNomeOriginal
                btnEmPreparo.Visible = True
                btnEntregue.Visible = True
            Case Status.Entregue
                pnlBackGround.BackColor = Constants.COR_AZUL
                btnPronto.Text = "F4 Desfazer"
                btnPronto.Tag = Constants.ACAO_DESFAZER
                btnPronto.BackColor = Color.White
                btnPronto.ForeColor = Color.Black
                lblNome.ForeColor = Color.White
                btnEmPreparo.Visible = False
                btnEntregue.Visible = False
                imgEntregue.Visible = False
                imgPronto.Visible = False
                imgEmPreparo.Visible = False
            Case Status.EmEspera
                btnEmPreparo.BackColor = bColorEspera
                btnPronto.BackColor = bColorEspera
                btnEntregue.BackColor = bColorEspera
                imgEntregue.Visible = False
                imgPronto.Visible = False
                imgEmPreparo.Visible = False
            Case Status.Cancelado
                ' The repeated quantity and description replace the text set at the start of this
                ' method.
                lblNome.Text = $"**Cancelado** {_item.Quantidade}x {_item.Descricao}"
                pnlBackGround.BackColor = Constants.COR_VERMELHA
                btnPronto.Text = "F8 Confirmar"
                btnPronto.Tag = Constants.ACAO_CONFIRMAR
                btnPronto.BackColor = Color.White
                btnPronto.ForeColor = Color.Black
                lblNome.ForeColor = Color.White
                btnEmPreparo.Visible = False
                btnEntregue.Visible = False
                imgEntregue.Visible = False
                imgPronto.Visible = False
                imgEmPreparo.Visible = False
        End Select
    End Sub

    Private Sub btnPronto_Click(sender As Object, e As EventArgs) Handles btnPronto.Click
        ' The Tag decides what this button does. An empty or Nothing Tag marks the item ready,
        ' because in VB Nothing compares equal to "". ACAO_CONFIRMAR confirms a cancellation, and
        ' ACAO_DESFAZER undoes a delivery. The Tag is set by SetPropriedadeDosControles.
        If btnPronto.Tag = "" Then
            ' A result of Nothing leaves the item and the display unchanged.
            Dim pedidoItem As KDSPedidoItemViewModel = _frmParent.UcPedidoItem_Pronto(_item)
            If Not IsNothing(pedidoItem) Then
                Me._item = pedidoItem
                ' Passes the updated item to the parent's selection before the row is repainted.
                SelecionarPedidoItemAtual(sender, e)
                Me.SetPropriedadeDosControles()
            End If
        ElseIf btnPronto.Tag = Constants.ACAO_CONFIRMAR Then
            Dim pedidoItem As KDSPedidoItemViewModel = _frmParent.UcPedidoItem_Cancelar(_item)
            If Not IsNothing(pedidoItem) Then
                Me._item = pedidoItem
                SelecionarPedidoItemAtual(sender, e)
                Me.SetPropriedadeDosControles()
            End If
        ElseIf btnPronto.Tag = Constants.ACAO_DESFAZER Then
            Dim pedidoItem As KDSPedidoItemViewModel = _frmParent.UcPedidoItem_DesfazerEntrega(_item)
            If Not IsNothing(pedidoItem) Then
                Me._item = pedidoItem
                SelecionarPedidoItemAtual(sender, e)
                Me.SetPropriedadeDosControles()
            End If
        End If
    End Sub

    Private Sub UC_KDSTilePedidoItemComboItem_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Must run before SetPropriedadeDosControles, which may already overwrite these colours.
        _corFundoOriginal = pnlBackGround.BackColor
        _corNomeOriginal = lblNome.ForeColor
        SetPropriedadeDosControles()
        SetEventoDeCliqueNosControlesPrincipais()
    End Sub

    ''' <summary>
    ''' The buttons are left out here, so clicking one runs only its own handler, which selects the
    ''' item only after a successful change.
    ''' </summary>
    Private Sub SetEventoDeCliqueNosControlesPrincipais()
        AddHandler lblNome.Click, AddressOf SelecionarPedidoItemAtual

        AddHandler tblPanelMain.Click, AddressOf SelecionarPedidoItemAtual

        AddHandler Me.Click, AddressOf SelecionarPedidoItemAtual
    End Sub

    Private Sub SelecionarPedidoItemAtual(sender As Object, e As EventArgs)
        _frmParent.UcPedidoItem_Click(_item)
    End Sub

    Private Sub btnEmPreparo_Click(sender As Object, e As EventArgs) Handles btnEmPreparo.Click
        Dim pedidoItem As KDSPedidoItemViewModel = _frmParent.UcPedidoItem_EmPreparo(_item)

        If Not IsNothing(pedidoItem) Then
            Me._item = pedidoItem
            SelecionarPedidoItemAtual(sender, e)
            Me.SetPropriedadeDosControles()
        End If
    End Sub

    Private Sub btnEntregue_Click(sender As Object, e As EventArgs) Handles btnEntregue.Click
        Dim pedidoItem As KDSPedidoItemViewModel = _frmParent.UcPedidoItem_Entregue(_item)
        If Not IsNothing(pedidoItem) Then
            Me._item = pedidoItem
            SelecionarPedidoItemAtual(sender, e)
            Me.SetPropriedadeDosControles()
        End If
    End Sub

    Private Sub UC_KDSTilePedidoItemComboItem_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        ' Arrow keys are swallowed so they are not processed as ordinary key input by this
        ' control.
        If e.KeyValue = Keys.Left Or e.KeyValue = Keys.Right Or e.KeyValue = Keys.Up Or e.KeyValue = Keys.Down Then
            e.SuppressKeyPress = True
        End If

        If e.KeyValue = Keys.F5 Then
            btnEmPreparo_Click(sender, e)
        End If

        If e.KeyValue = Keys.F6 Then
            ' F6 follows btnPronto's current Tag, so its action changes with the item's status
            ' just like a button click.
            btnPronto_Click(sender, e)
        End If

        If e.KeyValue = Keys.F7 Then
            btnEntregue_Click(sender, e)
        End If
    End Sub
End Class
End Namespace
