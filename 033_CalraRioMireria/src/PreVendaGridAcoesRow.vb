' Wraps one order item so a data grid can show it as a row of read-only columns. Each property
' reads the wrapped item, or its product, every time it is read, so the row always shows the
' item's current state. The attributes on each property hold that column's settings, such as
' width, alignment, header text and visibility. The constructor must be given an item: every
' column reads it without a null check.
Imports System.ComponentModel
Imports CalraRio.Mireria.ViewModels.Util.DataGrid
Imports Mireria.DataManager.Modelo

Public Class PreVendaGridAcoesRow
Implements ILinhaGrid

    ''' <summary>
    ''' Hidden from the grid. It is set by the constructor, and if it is Nothing, reading any column
    ''' throws a NullReferenceException.
    ''' </summary>
    <Browsable(False)>
    Public Property PedidoItem As PedidoItem

    <ColumnVisible(True), Browsable(True), AlignmentColumn(DataGridViewContentAlignment.MiddleCenter), SortMode(DataGridViewColumnSortMode.NotSortable), WidthColumn(32), DisplayName(" ")>
    Public ReadOnly Property Acoes As Bitmap
        Get
            Return My.Resources.delivery_acoes_21_space
        End Get
    End Property

    <WidthColumn(65), Browsable(True), AlignmentColumn(DataGridViewContentAlignment.MiddleCenter), DisplayName("Código")>
    Public ReadOnly Property Codigo As Integer
        Get
            Return PedidoItem.MercadoriaID
        End Get
    End Property

    <WidthColumn(311), Browsable(True), AlignmentColumn(DataGridViewContentAlignment.MiddleLeft), DisplayName("Mercadoria"), CellForeColor(0, 0, 0)>
    Public ReadOnly Property Mercadoria As String
        Get
            ' A cancelled item keeps its description behind a marker, for example
            ' "CANCELADO***Camisa".
            If PedidoItem.Cancelado Then
                Return $"CANCELADO***{PedidoItem.DescricaoItem}"
            Else
                Return PedidoItem.DescricaoItem
            End If
        End Get
    End Property

    <WidthColumn(100), Browsable(True), AlignmentColumn(DataGridViewContentAlignment.MiddleCenter), ColumnVisible(True), DisplayName("Referência")>
    Public ReadOnly Property Referencia As String
        Get
            Return PedidoItem.Mercadoria.Referencia
        End Get
    End Property

    <WidthColumn(90), Browsable(True), AlignmentColumn(DataGridViewContentAlignment.MiddleCenter), DisplayName("Und Medida")>
    Public ReadOnly Property Medida As String
        Get
            Return PedidoItem.Mercadoria.Unidade
        End Get
    End Property

    <WidthColumn(80), Browsable(True), AlignmentColumn(DataGridViewContentAlignment.MiddleCenter), DisplayName("Quantidade")>
    Public ReadOnly Property Quantidade As Decimal
        Get
            Return PedidoItem.Quantidade
        End Get
    End Property

    <WidthColumn(80), Browsable(True), AlignmentColumn(DataGridViewContentAlignment.MiddleCenter), DisplayName("Desc./Acres.")>
    Public ReadOnly Property DescontoAcrescimo As Decimal
        Get
            ' The value starts at zero, so it stays 0 when neither check is positive. When both
            ' are positive, the markup replaces the discount. For example, with DescontoValor 5,
            ' PrecoBruto 20, Quantidade 3 and AcrescimoPercentual 10, it shows 20*3*0.10 = 6, not
            ' 5.
            Dim valor As Decimal
            If PedidoItem.DescontoValor > 0 Then
                valor = PedidoItem.DescontoValor
            End If
            If PedidoItem.AcrescimoPercentual > 0 Then
                valor = PedidoItem.PrecoBruto * PedidoItem.Quantidade * (PedidoItem.AcrescimoPercentual / 100)
            End If
            Return valor
        End Get
    End Property

    <WidthColumn(70), Browsable(True), AlignmentColumn(DataGridViewContentAlignment.MiddleCenter), DisplayName("Preço")>
    Public ReadOnly Property Preco As Decimal
        Get
            ' Rounds by formatting to two decimals and parsing back under the current culture, so
            ' 12.3456 becomes "12.35" and then 12.35.
            Return CDec(PedidoItem.Preco.ToString("N2"))
        End Get
    End Property

    <WidthColumn(80), Browsable(True), AlignmentColumn(DataGridViewContentAlignment.MiddleCenter), DisplayName("Total")>
    Public ReadOnly Property Total As Decimal
        Get
            ' The row total is SubTotal minus the value discount, rounded the same way as Preco.
            ' For example, SubTotal 60 minus 5 gives 55.00.
            Return CDec((PedidoItem.SubTotal - PedidoItem.DescontoValor).ToString("N2"))
        End Get
    End Property

    <WidthColumn(100), Browsable(False), AlignmentColumn(DataGridViewContentAlignment.MiddleCenter), ColumnVisible(False), DisplayName("Desconto Item")>
    Public ReadOnly Property DescontoItem As Decimal
        Get
            ' A zero or negative DescontoValor shows as 0 in this hidden column.
            Dim desconto = 0D
            If PedidoItem.DescontoValor > 0 Then
                desconto = PedidoItem.DescontoValor
            End If
            Return desconto
        End Get
    End Property

    <WidthColumn(0), Browsable(True), AlignmentColumn(DataGridViewContentAlignment.MiddleCenter), DisplayName("EmPromocao"), ColumnVisible(False)>
    Public ReadOnly Property EmPromocao As Boolean
        Get
            ' Unlike TemPromocao, this reads the product rather than the order item.
            Return PedidoItem.Mercadoria.EmPromocao(Nothing)
        End Get
    End Property

    <WidthColumn(0), Browsable(True), AlignmentColumn(DataGridViewContentAlignment.MiddleCenter), DisplayName("TemPromocao"), ColumnVisible(False)>
    Public ReadOnly Property TemPromocao As Boolean
        Get
            Return PedidoItem.TemPromocao
        End Get
    End Property

    ''' <summary>
    ''' Only stores the reference and copies nothing.
    ''' </summary>
    Public Sub New(pedidoItem As PedidoItem)
        Me.PedidoItem = pedidoItem
    End Sub
End Class
