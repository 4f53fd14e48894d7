' Presents one AiqFome item as a data-grid row. The constructor keeps the item, and each read-only
' property turns one of its fields into a cell value whenever the grid reads it, so no cell value
' is cached. Two columns hold images rather than text: a status LED picked from the item's block
' flag, and a fixed actions icon.
Imports CalraRio.Mireria.ViewModels.Util.DataGrid

Namespace Delivery.ViewModel
''' <summary>
''' Read-only grid row over one AiqFome item. It has the same columns as the QuadeRix row except
''' price, and its actions column stays visible.
''' </summary>
Public Class DeliveryCardapioAiqFomeGridRow
    Implements ILinhaGrid

    ''' <summary>
    ''' Browsable(False) keeps the wrapped item out of the generated columns, but it stays public,
    ''' so code handling a selected row can get the source item back.
    ''' </summary>
    <ComponentModel.Browsable(False)>
    Public Property ProdutoBase As AiqFome.Api.Models.AiqFomeModels.ItemManagement.Item

    ''' <summary>
    ''' Only stores the item. Its fields are read later, when the grid asks for each cell.
    ''' </summary>
    Public Sub New(produto As AiqFome.Api.Models.AiqFomeModels.ItemManagement.Item)
        ProdutoBase = produto
    End Sub

    <WidthColumn(60)>
    <AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
    <ComponentModel.DisplayName("Código")>
    <ComponentModel.Browsable(True)>
    Public ReadOnly Property Codigo As String
        Get
            Return ProdutoBase.sku
        End Get
    End Property

    <WidthColumn(170)>
    <AlignmentColumn(DataGridViewContentAlignment.BottomLeft)>
    <ComponentModel.DisplayName("Nome")>
    <ComponentModel.Browsable(True)>
    Public ReadOnly Property Nome As String
        Get
            Return ProdutoBase.name
        End Get
    End Property

    <WidthColumn(120)>
    <AlignmentColumn(DataGridViewContentAlignment.MiddleLeft)>
    <ComponentModel.DisplayName("Descrição")>
    <ComponentModel.Browsable(True)>
    Public ReadOnly Property Descricao As String
        Get
            Return ProdutoBase.description
        End Get
    End Property

    <WidthColumn(120)>
    <AlignmentColumn(DataGridViewContentAlignment.MiddleLeft)>
    <ComponentModel.DisplayName("Categoria")>
    <ComponentModel.Browsable(True)>
    Public ReadOnly Property Categoria As String
        Get
            Return ProdutoBase.category
        End Get
    End Property

    <WidthColumn(50)>
    <AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
    <ComponentModel.DisplayName("Status")>
    <ComponentModel.Browsable(True)>
    <SortMode(DataGridViewColumnSortMode.NotSortable)>
    Public ReadOnly Property StatusBitmap As Bitmap
        Get
            ' The sense is inverted compared with the QuadeRix row: an item that is not blocked
            ' gets the green LED, and a blocked item gets the red one.
            If ProdutoBase.is_block = False Then
                Return My.Resources.led_circle_green_low
            Else
                Return My.Resources.led_circle_red_low
            End If
        End Get
    End Property

    <WidthColumn(30)>
    <ComponentModel.DisplayName(" ")>
    <AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
    <ComponentModel.Browsable(True)>
    <SortMode(DataGridViewColumnSortMode.NotSortable)>
    Public ReadOnly Property Acoes As Bitmap
        Get
            ' Every row gets the same icon, whatever the item holds.
            Return My.Resources.delivery_acoes_21_space
        End Get
    End Property
End Class
End Namespace
