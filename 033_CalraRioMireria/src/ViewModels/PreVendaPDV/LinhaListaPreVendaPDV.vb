' Wraps a stored order as one row of the pre-sale grid. The constructor keeps the order, each
' column getter reads it again on every call, and PedidoBase hands the same object back to code
' acting on a selected row.
Imports CalraRio.Mireria.ViewModels.Util.DataGrid
Imports Mireria.DataManager.Modelo
Imports Mireria.Configuracao
Imports System.ComponentModel


Namespace ViewModels.PreVendaPDV
Public Class LinhaListaPreVendaPDV
    Implements ILinhaGrid

    <Browsable(False)>
    Private mPedidoBase As Global.Mireria.DataManager.Modelo.Pedido

    ''' <summary>
    ''' Resource name looked up at runtime by Acoes. If no such resource exists, GetObject returns
    ''' Nothing and the cell shows no image.
    ''' </summary>
    Private Const IMG_ACOES As String = "ic_more_horiz_black_24dp"
    Public Sub New(mPedido As Global.Mireria.DataManager.Modelo.Pedido)
        mPedidoBase = mPedido
    End Sub

    <WidthColumn(50)>
    <DisplayName("Status")>
    <Browsable(True)>
    <SortMode(DataGridViewColumnSortMode.NotSortable)>
    Public ReadOnly Property StatusBitmap As Bitmap
        Get
            ' Cancelled orders show a red LED; all others show green.
            If mPedidoBase.cancelado Then
                Return My.Resources.led_circle_red_low
            End If
            Return My.Resources.led_circle_green_low
        End Get
    End Property

    <WidthColumn(70)>
    <AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
    <DisplayName("Pedido")>
    <Browsable(True)>
    Public ReadOnly Property Pedido As String
        Get
            ' Reads through PedidoBase, which returns the same wrapped order.
            Return PedidoBase.ID
        End Get
    End Property


    <WidthColumn(197)>
    <AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
    <DisplayName("Cliente")>
    <Browsable(True)>
    <SortMode(DataGridViewColumnSortMode.NotSortable)>
    Public ReadOnly Property Cliente As String
        Get
            ' An order without a customer shows an empty cell instead of throwing.
            If mPedidoBase.Cliente IsNot Nothing Then
                Return mPedidoBase.Cliente.NomeFantasia
            End If
            Return String.Empty
        End Get
    End Property


    <WidthColumn(100)>
    <AlignmentColumn(DataGridViewContentAlignment.MiddleRight)>
    <DisplayName("Valor Total")>
    <Browsable(True)>
    <SortMode(DataGridViewColumnSortMode.NotSortable)>
    Public ReadOnly Property ValorTotal As String
        Get
            ' When shift selection is on and the cash functions are in Pedido or Apontamento mode,
            ' the column always shows zero, whatever the order holds.
            If MireriaConfig.Modulos_SelecionarTurno Then
                If MireriaConfig.Modulos_FuncoesCaixaTipo = Enuns.TipoFuncoesCaixa.Pedido Or
                       MireriaConfig.Modulos_FuncoesCaixaTipo = Enuns.TipoFuncoesCaixa.Apontamento Then
                    Return Decimal.Zero.ToString("N")
                End If
            End If
            Dim Total As Decimal = mPedidoBase.ValorTotal
            Dim Desconto As Decimal = mPedidoBase.DescontoValor
            Dim subTotal As Decimal = mPedidoBase.ValorSubTotal

            ' The stored ValorTotal is replaced by subtotal minus discount, e.g. 100 − 15 gives
            ' 85, formatted with "N" as "85.00" or "85,00" depending on culture.
            Total = subTotal - Desconto

            Return Total.ToString("N")
        End Get
    End Property


    <WidthColumn(130)>
    <AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
    <DisplayName("Data")>
    <Browsable(True)>
    <SortMode(DataGridViewColumnSortMode.NotSortable)>
    Public ReadOnly Property Emissao As String
        Get
            Return mPedidoBase.HoraVenda
        End Get
    End Property


    <WidthColumn(110)>
    <DisplayName("Nº Pré-Venda")>
    <AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
    <Browsable(True)>
    Public ReadOnly Property PreVendaNumero As String
        Get
            Return mPedidoBase.PreVendaNumero
        End Get
    End Property

    <WidthColumn(40)>
    <AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
    <DisplayName("Nº Caixa")>
    <Browsable(True)>
    <SortMode(DataGridViewColumnSortMode.NotSortable)>
    Public ReadOnly Property Serie As Integer
        Get
            ' The "Nº Caixa" column shows the order's NFC-e series number.
            Return mPedidoBase.NFCe_Serie
        End Get
    End Property


    <WidthColumn(50)>
    <DisplayName("Ações")>
    <Browsable(True)>
    <SortMode(DataGridViewColumnSortMode.NotSortable)>
    Public ReadOnly Property Acoes As Bitmap
        Get
            Return CType(My.Resources.ResourceManager.GetObject(IMG_ACOES), Bitmap)
        End Get
    End Property


    Public Function PedidoBase() As Global.Mireria.DataManager.Modelo.Pedido
        Return mPedidoBase
    End Function
End Class
End Namespace
