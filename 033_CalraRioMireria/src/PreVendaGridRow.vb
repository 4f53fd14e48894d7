Imports System.ComponentModel
Imports CalraRio.Mireria.ViewModels.Util.DataGrid
Imports Mireria.DataManager.Modelo

''' <summary>
''' One line of the pre-sale checkout (frmTelaCaixa) over a PedidoItem: an item of the pre-sale,
''' checked by barcode (QuantidadeConferida), or an item entered apart from it (Avulso). The status
''' LED is the one the screen's legend shows: grey not checked, green checked, red divergent, blue
''' entered apart.
''' </summary>
Public Class PreVendaGridRow
    Implements ILinhaGrid

    Public Enum StatusConferencia
        NaoConferido
        Conferido
        Divergente
        LancamentoAvulso
    End Enum

    <Browsable(False)>
    Public Property PedidoItem As PedidoItem

    <Browsable(False)>
    Public Property Avulso As Boolean

    <Browsable(False)>
    Public Property QuantidadeConferida As Decimal

    <Browsable(False)>
    Public ReadOnly Property Status As StatusConferencia
        Get
            If Avulso Then Return StatusConferencia.LancamentoAvulso
            If QuantidadeConferida = 0 Then Return StatusConferencia.NaoConferido
            If QuantidadeConferida = PedidoItem.Quantidade Then Return StatusConferencia.Conferido
            Return StatusConferencia.Divergente
        End Get
    End Property

    <Browsable(True), WidthColumn(32), AlignmentColumn(DataGridViewContentAlignment.MiddleCenter), SortMode(DataGridViewColumnSortMode.NotSortable), DisplayName(" ")>
    Public ReadOnly Property Led As Bitmap
        Get
            Select Case Status
                Case StatusConferencia.Conferido : Return My.Resources.led_circle_green_low
                Case StatusConferencia.Divergente : Return My.Resources.led_circle_red_low
                Case StatusConferencia.LancamentoAvulso : Return My.Resources.led_circle_blue_low
            End Select
            Return My.Resources.led_circle_grey_low
        End Get
    End Property

    <Browsable(True), WidthColumn(65), AlignmentColumn(DataGridViewContentAlignment.MiddleCenter), DisplayName("Código")>
    Public ReadOnly Property Codigo As Integer
        Get
            Return PedidoItem.MercadoriaID
        End Get
    End Property

    <Browsable(True), WidthColumn(300), AlignmentColumn(DataGridViewContentAlignment.MiddleLeft), DisplayName("Mercadoria")>
    Public ReadOnly Property Mercadoria As String
        Get
            Return PedidoItem.DescricaoItem
        End Get
    End Property

    <Browsable(True), WidthColumn(90), AlignmentColumn(DataGridViewContentAlignment.MiddleCenter), DisplayName("Und Medida")>
    Public ReadOnly Property Medida As String
        Get
            Return PedidoItem.Mercadoria?.Unidade
        End Get
    End Property

    <Browsable(True), WidthColumn(80), AlignmentColumn(DataGridViewContentAlignment.MiddleCenter), DisplayName("Quantidade")>
    Public ReadOnly Property Quantidade As Decimal
        Get
            Return PedidoItem.Quantidade
        End Get
    End Property

    <Browsable(True), WidthColumn(80), AlignmentColumn(DataGridViewContentAlignment.MiddleCenter), DisplayName("Conferido")>
    Public ReadOnly Property Conferido As Decimal
        Get
            Return QuantidadeConferida
        End Get
    End Property

    <Browsable(True), WidthColumn(70), AlignmentColumn(DataGridViewContentAlignment.MiddleCenter), DisplayName("Preço")>
    Public ReadOnly Property Preco As Decimal
        Get
            Return CDec(PedidoItem.Preco.ToString("N2"))
        End Get
    End Property

    <Browsable(True), WidthColumn(80), AlignmentColumn(DataGridViewContentAlignment.MiddleCenter), DisplayName("Total")>
    Public ReadOnly Property Total As Decimal
        Get
            Return CDec(PedidoItem.Total.ToString("N2"))
        End Get
    End Property

    <Browsable(True), ColumnVisible(False), DisplayName("EmPromocao")>
    Public ReadOnly Property EmPromocao As Boolean
        Get
            Return PedidoItem.TemPromocao
        End Get
    End Property

    Public Sub New(pedidoItem As PedidoItem, Optional avulso As Boolean = False)
        Me.PedidoItem = pedidoItem
        Me.Avulso = avulso
    End Sub
End Class
