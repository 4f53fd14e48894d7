Imports System.ComponentModel
Imports Mireria.DataManager.Modelo

Namespace ViewModels.NFE
''' <summary>
''' Row model for the NFC-e manager's grid (frmNFCeApi), wrapping one Pedido: its note's state as
''' the LED of the form's legend, the tick that picks it for sending, its number and the SEFAZ's
''' answer. Public properties become columns, and their attributes are applied by
''' LinhaGridUtil(Of LinhaListaNotas).
''' </summary>
Public Class LinhaListaNotas
    Implements Util.DataGrid.ILinhaGrid

    <Browsable(False)> Private mPedidoBase As Pedido

    Private Const IMG_ACOES = "ic_more_horiz_black_24dp"
    Private Const LED_CINZA = "led_circle_grey_low"
    Private Const LED_VERDE = "led_circle_green_low"
    Private Const LED_AMARELO = "led_circle_yellow_low"
    Private Const LED_VERMELHO = "led_circle_red_low"
    Private Const LED_AZUL = "led_circle_blue_low"

    Public Sub New(ByVal mPedido As Pedido)
        mPedidoBase = mPedido
    End Sub

    ''' <summary>
    ''' The note's state from the sale: cancelled at SEFAZ (cStat 135/101), voided (102), denied,
    ''' reversed (cancelled here only), authorized (100/150), pending (issued in contingency, 999,
    ''' not authorized yet), refused (any other cStat), else unknown.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property Situacao As StatusNFCe
        Get
            Select Case mPedidoBase.NFCe_cStat
                Case "135", "101"
                    Return StatusNFCe.Cancelado
                Case "102"
                    Return StatusNFCe.Inutilizado
            End Select
            If mPedidoBase.NFCe_Denegada Then Return StatusNFCe.Denegada
            If mPedidoBase.cancelado Then Return StatusNFCe.Estornado
            Select Case mPedidoBase.NFCe_cStat
                Case "100", "150"
                    Return StatusNFCe.Autorizado
                Case "999"
                    Return StatusNFCe.Pendente_de_envio
            End Select
            If mPedidoBase.NFCe_TipoEmissao = 9 Then Return StatusNFCe.Pendente_de_envio
            If Not String.IsNullOrEmpty(mPedidoBase.NFCe_cStat) Then Return StatusNFCe.Rejeitado
            Return StatusNFCe.Desconhecido
        End Get
    End Property

    <Util.DataGrid.WidthColumn(45), DisplayName("Status"), Browsable(True), Util.DataGrid.SortMode(DataGridViewColumnSortMode.NotSortable)>
    Public ReadOnly Property StatusBitmap As Bitmap
        Get
            Select Case Situacao
                Case StatusNFCe.Autorizado
                    Return My.Resources.ResourceManager.GetObject(LED_VERDE)
                Case StatusNFCe.Pendente_de_envio
                    Return My.Resources.ResourceManager.GetObject(LED_CINZA)
                Case StatusNFCe.Rejeitado
                    Return My.Resources.ResourceManager.GetObject(LED_AMARELO)
                Case StatusNFCe.Cancelado, StatusNFCe.Estornado, StatusNFCe.Inutilizado, StatusNFCe.Denegada
                    Return My.Resources.ResourceManager.GetObject(LED_VERMELHO)
                Case Else
                    Return My.Resources.ResourceManager.GetObject(LED_AZUL)
            End Select
        End Get
    End Property

    ''' <summary>The only column with a setter, so the tick box is the only editable cell.</summary>
    <Util.DataGrid.WidthColumn(30), DisplayName(" "), Browsable(True)>
    Public Property Selecionado As Boolean

    <Util.DataGrid.WidthColumn(70), DisplayName("Pedido"), Browsable(True), Util.DataGrid.AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
    Public ReadOnly Property Pedido As String
        Get
            Return mPedidoBase.ID
        End Get
    End Property

    <Util.DataGrid.WidthColumn(70), DisplayName("N°NFC-e"), Util.DataGrid.AlignmentColumn(DataGridViewContentAlignment.MiddleCenter), Browsable(True)>
    Public ReadOnly Property Numero_NFCe As String
        Get
            Return mPedidoBase.NFCe_NRO
        End Get
    End Property

    <Util.DataGrid.WidthColumn(45), DisplayName("Série"), Util.DataGrid.AlignmentColumn(DataGridViewContentAlignment.MiddleCenter), Browsable(True)>
    Public ReadOnly Property Serie As String
        Get
            Return mPedidoBase.NFCe_Serie
        End Get
    End Property

    <Util.DataGrid.WidthColumn(120), DisplayName("Data da Venda"), Browsable(True), Util.DataGrid.AlignmentColumn(DataGridViewContentAlignment.MiddleLeft)>
    Public ReadOnly Property Emissao As String
        Get
            Return mPedidoBase.HoraVenda
        End Get
    End Property

    <Util.DataGrid.WidthColumn(220), DisplayName("Cliente"), Util.DataGrid.AlignmentColumn(DataGridViewContentAlignment.MiddleLeft), Browsable(True), Util.DataGrid.SortMode(DataGridViewColumnSortMode.NotSortable)>
    Public ReadOnly Property Cliente As String
        Get
            ' A sale with no customer shows an empty cell instead of failing.
            If mPedidoBase.Cliente IsNot Nothing Then
                Return mPedidoBase.Cliente.NomeFantasia
            Else
                Return String.Empty
            End If
        End Get
    End Property

    <Util.DataGrid.WidthColumn(90), DisplayName("Valor Total"), Browsable(True), Util.DataGrid.AlignmentColumn(DataGridViewContentAlignment.MiddleRight)>
    Public ReadOnly Property ValorTotal As String
        Get
            Return mPedidoBase.ValorTotal.ToString("N")
        End Get
    End Property

    ''' <summary>The SEFAZ's answer: the refusal's text when there is one, else the state.</summary>
    <Util.DataGrid.WidthColumn(250), DisplayName("Situação SEFAZ"), Browsable(True), Util.DataGrid.AlignmentColumn(DataGridViewContentAlignment.MiddleLeft), Util.DataGrid.SortMode(DataGridViewColumnSortMode.NotSortable)>
    Public ReadOnly Property SituacaoSefaz As String
        Get
            Dim situacaoTexto = Util.DataGrid.LinhaGridUtil(Of LinhaListaNotas).GetEnumDescription(Situacao)
            If String.IsNullOrEmpty(mPedidoBase.NFCe_MsgErro) OrElse Situacao = StatusNFCe.Autorizado Then Return situacaoTexto
            Return situacaoTexto & ": " & mPedidoBase.NFCe_MsgErro
        End Get
    End Property

    <Util.DataGrid.WidthColumn(50), DisplayName("Ações"), Browsable(True), Util.DataGrid.SortMode(DataGridViewColumnSortMode.NotSortable)>
    Public ReadOnly Property Acoes() As Bitmap
        Get
            Return My.Resources.ResourceManager.GetObject(IMG_ACOES)
        End Get
    End Property

    ''' <summary>
    ''' This is a method, not a property, so binding does not turn it into a grid column.
    ''' </summary>
    Public Function PedidoBase() As Pedido
        Return Me.mPedidoBase
    End Function

End Class
End Namespace
