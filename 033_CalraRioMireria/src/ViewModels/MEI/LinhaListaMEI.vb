' Presents one Pedido as a row of the order list. A status LED shows whether the order is
' cancelled, and other columns show order number, fiscal document number, sale time, customer name
' and net total, plus a fixed actions icon. Column layout comes from the attributes, which
' LinhaGridUtil reads. ValorTotal depends on the global MireriaConfig module flags, so the same
' order can show different totals under different configurations. PedidoBase returns the wrapped
' order to callers that act on the selected row.
Imports System.ComponentModel
Imports Mireria.DataManager.Modelo
Imports Mireria.Configuracao
Namespace ViewModels.MEI
Public Class LinhaListaMEI
    Implements Util.DataGrid.ILinhaGrid


    ''' <summary>
    ''' Shared by every column getter; Numero_Documento, Emissao and the others dereference it, so
    ''' it must be set.
    ''' </summary>
    <Browsable(False)> Private mPedidoBase As Pedido

    Private Const IMG_BUSCA = "zoom_icon_20"
    Private Const IMG_ACOES = "ic_more_horiz_black_24dp"
    Private Const LED_VERMELHO = "led_circle_red_low"
    Private Const LED_VERDE = "led_circle_green_low"

    Public Sub New(ByVal mPedido As Pedido)
        mPedidoBase = mPedido
    End Sub
    <Util.DataGrid.WidthColumn(50), DisplayName("Status"), Browsable(True), Util.DataGrid.SortMode(DataGridViewColumnSortMode.NotSortable)>
    Public ReadOnly Property StatusBitmap As Bitmap
        Get
            ' A cancelled order shows the red LED; any other order, including one with cancelado
            ' False, shows green.
            If mPedidoBase.cancelado = True Then
                Return My.Resources.ResourceManager.GetObject(LED_VERMELHO)
            Else
                Return My.Resources.ResourceManager.GetObject(LED_VERDE)
            End If
        End Get
    End Property

    <Util.DataGrid.WidthColumn(70), DisplayName("Pedido"), Browsable(True), Util.DataGrid.AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
    Public ReadOnly Property Pedido As String
        Get
            ' Reads through the PedidoBase function rather than the field, which returns the same
            ' object; ID is converted to String implicitly.
            Return PedidoBase.ID
        End Get
    End Property

    <Util.DataGrid.WidthColumn(70), DisplayName("Número Documento"), Util.DataGrid.AlignmentColumn(DataGridViewContentAlignment.MiddleCenter), Browsable(True)>
    Public ReadOnly Property Numero_Documento As String
        Get
            Return mPedidoBase.NFCe_NRO
        End Get
    End Property

    <Util.DataGrid.WidthColumn(130), DisplayName("Data da Venda"), Browsable(True), Util.DataGrid.AlignmentColumn(DataGridViewContentAlignment.MiddleLeft), Util.DataGrid.SortMode(DataGridViewColumnSortMode.NotSortable)>
    Public ReadOnly Property Emissao As String
        Get
            Return mPedidoBase.HoraVenda
        End Get
    End Property

    <Util.DataGrid.WidthColumn(310), DisplayName("Cliente"), Util.DataGrid.AlignmentColumn(DataGridViewContentAlignment.MiddleLeft), Browsable(True), Util.DataGrid.SortMode(DataGridViewColumnSortMode.NotSortable)>
    Public ReadOnly Property Cliente As String
        Get
            ' An order without a customer shows an empty cell instead of throwing on NomeFantasia.
            If mPedidoBase.Cliente IsNot Nothing Then
                Return mPedidoBase.Cliente.NomeFantasia
            Else
                Return String.Empty
            End If
        End Get
    End Property

    <Util.DataGrid.WidthColumn(110), DisplayName("Valor Total"), Browsable(True), Util.DataGrid.AlignmentColumn(DataGridViewContentAlignment.MiddleRight), Util.DataGrid.SortMode(DataGridViewColumnSortMode.NotSortable)>
    Public ReadOnly Property ValorTotal As String
        Get

            ' With turn selection enabled and the cash-register mode set to CaixaUnico or
            ' CaixaDuploLanchonete, every row shows zero, formatted like the other totals,
            ' whatever the order holds.
            If MireriaConfig.Modulos_SelecionarTurno Then
                If MireriaConfig.Modulos_FuncoesCaixaTipo = Enuns.TipoFuncoesCaixa.CaixaUnico Or
                         MireriaConfig.Modulos_FuncoesCaixaTipo = Enuns.TipoFuncoesCaixa.CaixaDuploLanchonete Then
                    ' "N" formats with group separators and two decimals in the current culture,
                    ' for example "0,00" under pt-BR.
                    Return 0D.ToString("N")
                End If
            End If

            ' The value read here is overwritten two lines down, so the stored ValorTotal never
            ' reaches the grid.
            Dim vVlrTotal As Decimal = mPedidoBase.ValorTotal
            Dim vVlrDesconto As Decimal = mPedidoBase.DescontoValor
            Dim vVlrSubTotal As Decimal = mPedidoBase.ValorSubTotal
            ' The displayed total is subtotal minus discount: subtotal 150.00 with discount 12.50
            ' gives 137.50, shown as "137,50" under pt-BR or "137.50" under en-US.
            vVlrTotal = vVlrSubTotal - vVlrDesconto
            Return vVlrTotal.ToString("N")
        End Get
    End Property

    <Util.DataGrid.WidthColumn(50), DisplayName("Ações"), Browsable(True), Util.DataGrid.SortMode(DataGridViewColumnSortMode.NotSortable)>
    Public ReadOnly Property Acoes() As Bitmap
        Get
            Return My.Resources.ResourceManager.GetObject(IMG_ACOES)
        End Get
    End Property

    ''' <summary>
    ''' Gives callers the wrapped order rather than the display strings, so actions work on the live
    ''' object.
    ''' </summary>
    Public Function PedidoBase() As Pedido
        Return Me.mPedidoBase
    End Function

End Class
End Namespace
