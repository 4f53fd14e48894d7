' Presents one QuadeRix product as a data-grid row. The constructor keeps the product, and each
' read-only property turns one of its fields into a cell value whenever the grid reads it, so no
' value is cached. Price becomes formatted text, status becomes a green or red LED image, and the
' actions column is flagged not visible.
Imports CalraRio.Mireria.ViewModels.Util.DataGrid

Namespace Delivery.ViewModel
''' <summary>
''' Read-only grid row over one QuadeRix product. The attributes on each property set the column's
''' width, alignment, title and sorting.
''' </summary>
Public Class DeliveryCardapioQuadeRixGridRow
    Implements ILinhaGrid

    ''' <summary>
    ''' Browsable(False) keeps the wrapped product out of the generated columns while leaving it
    ''' reachable by code that needs the source object of a row.
    ''' </summary>
    <ComponentModel.Browsable(False)>
    Public Property ProdutoBase As QuadeRix.Api.Models.QuadeRixModels.ProductManagement.ProductModel

    Public Sub New(produto As QuadeRix.Api.Models.QuadeRixModels.ProductManagement.ProductModel)
        ' Fields are read by the getters below when needed, not copied here.
        ProdutoBase = produto
    End Sub

    <WidthColumn(60)>
    <AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
    <ComponentModel.DisplayName("Código")>
    <ComponentModel.Browsable(True)>
    Public ReadOnly Property Codigo As String
        Get
            Return ProdutoBase.codigo_produto
        End Get
    End Property

    <WidthColumn(170)>
    <AlignmentColumn(DataGridViewContentAlignment.BottomLeft)>
    <ComponentModel.DisplayName("Nome")>
    <ComponentModel.Browsable(True)>
    Public ReadOnly Property Nome As String
        Get
            Return ProdutoBase.nome
        End Get
    End Property

    <WidthColumn(120)>
    <AlignmentColumn(DataGridViewContentAlignment.MiddleLeft)>
    <ComponentModel.DisplayName("Descrição")>
    <ComponentModel.Browsable(True)>
    Public ReadOnly Property Descricao As String
        Get
            Return ProdutoBase.descricao
        End Get
    End Property

    <WidthColumn(120)>
    <AlignmentColumn(DataGridViewContentAlignment.MiddleLeft)>
    <ComponentModel.DisplayName("Categoria")>
    <ComponentModel.Browsable(True)>
    Public ReadOnly Property Categoria As String
        Get
            Return ProdutoBase.categoria
        End Get
    End Property

    <WidthColumn(75)>
    <AlignmentColumn(DataGridViewContentAlignment.MiddleRight)>
    <ComponentModel.DisplayName("Preço R$")>
    <ComponentModel.Browsable(True)>
    <SortMode(DataGridViewColumnSortMode.NotSortable)>
    Public ReadOnly Property Preco As String
        Get
            ' Returns text rather than a number, so the grid shows the formatted value. N2 gives
            ' two decimals with the current culture's separators: for example, 1234.5 becomes
            ' 1.234,50 under pt-BR. With no product the cell shows a plain 0, without decimals.
            Return If(ProdutoBase Is Nothing, CStr(0), ProdutoBase.price.ToString("N2"))

        End Get
    End Property

    <WidthColumn(50)>
    <AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
    <ComponentModel.DisplayName("Status")>
    <ComponentModel.Browsable(True)>
    <SortMode(DataGridViewColumnSortMode.NotSortable)>
    Public ReadOnly Property StatusBitmap As Bitmap
        Get
            ' A true status flag shows the green LED, and false shows the red one.
            If ProdutoBase.status Then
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
    <ColumnVisible(False)>
    Public ReadOnly Property Acoes As Bitmap
        Get
            Return My.Resources.delivery_acoes_21_space
        End Get
    End Property
End Class
End Namespace
