' Presents one Pedido as a grid row, with one read-only column per order field plus an editable
' selection checkbox. Each column's width, header and alignment come from its attributes.
' PedidoBase is hidden from the grid but stays public, so callers can reach the whole order from a
' selected row.
Imports Mireria.DataManager.Modelo
Imports CalraRio.Mireria.ViewModels.Util.DataGrid
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace ViewModels.NFE
Public Class LinhaListaPedidosInutilizar
    Implements ILinhaGrid


    <Browsable(False)>
    Public PedidoBase As Pedido

    ''' <summary>
    ''' Every getter except Selecionado reads PedidoBase without a null check, so the constructor
    ''' needs a non-Nothing order.
    ''' </summary>
    Sub New(ByVal mPedido As Pedido)
        PedidoBase = mPedido
    End Sub

    ''' <summary>
    ''' Selecionado is the only writable column and is kept on the row, not the order, so each new
    ''' row starts unselected.
    ''' </summary>
    <WidthColumn(30), DisplayName(" "), Browsable(True)>
    Public Property Selecionado As Boolean


    <WidthColumn(65), DisplayName("N°NFC-e"), AlignmentColumn(DataGridViewContentAlignment.MiddleCenter), Browsable(True)>
    Public ReadOnly Property Numero_NFCe As String
        Get
            Return PedidoBase.NFCe_NRO
        End Get
    End Property

    <WidthColumn(40), AlignmentColumn(DataGridViewContentAlignment.MiddleCenter), DisplayName("Série"), Browsable(True)>
    Public ReadOnly Property Serie As Integer
        Get
            Return PedidoBase.NFCe_Serie
        End Get
    End Property

    <WidthColumn(65), AlignmentColumn(DataGridViewContentAlignment.MiddleCenter), Browsable(True), DisplayName("Pedido")>
    Public ReadOnly Property Pedido As String
        Get
            Return PedidoBase.ID
        End Get
    End Property

    <WidthColumn(210), AlignmentColumn(DataGridViewContentAlignment.MiddleCenter), Browsable(True), DisplayName("Cliente")>
    Public ReadOnly Property Cliente As String
        Get
            ' A missing client shows as an empty cell instead of throwing.
            If PedidoBase.Cliente IsNot Nothing Then
                Return PedidoBase.Cliente.NomeFantasia
            Else
                Return String.Empty
            End If
        End Get
    End Property

    <WidthColumn(95), AlignmentColumn(DataGridViewContentAlignment.MiddleLeft), DisplayName("Valor Total"), Browsable(True)>
    Public ReadOnly Property ValorTotal As String
        Get

            Dim Valor, ValorSubTotal, ValorDesconto As Decimal

            Valor = PedidoBase.ValorTotal
            ValorDesconto = PedidoBase.DescontoValor
            ValorSubTotal = PedidoBase.ValorSubTotal

            ' The displayed amount is subtotal minus discount, e.g. 150.00 - 20.00 gives 130.00.
            Valor = ValorSubTotal - ValorDesconto

            ' "N" uses the current culture's group separator and two decimals, e.g. 1234.5 shows
            ' as "1,234.50" under en-US.
            Return Valor.ToString("N")
        End Get
    End Property

End Class
End Namespace
