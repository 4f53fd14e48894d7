' Presents an Uber Eats menu item as a row of the delivery catalog grid. It shows the external
' code, the English title, the price, a fixed promotion value, a status light, the category and an
' actions icon. Every value is read from the wrapped DeliveryUberEatsItemModel. That model adds
' the category and the enabled flag on top of the API item fields.
Imports System.ComponentModel
Imports CalraRio.Mireria.ViewModels.Util.DataGrid
Imports UberEats.Api.Models.UberEatsModel.Menus
Namespace Delivery.ViewModel
    Public Class DeliveryCatalogoUberEatsGridRow : Implements ILinhaGrid
        <Browsable(False)>
        Public Property ProdutoBase As DeliveryUberEatsItemModel
        ''' <summary>
        ''' The constructor never sets this, so it stays Nothing unless assigned after construction.
        ''' It is hidden from the grid.
        ''' </summary>
        <Browsable(False)>
        Public Property CategoryBase As CategoryModel
        Private Property Grupo As String

        Public Sub New(produto As DeliveryUberEatsItemModel)
            ProdutoBase = produto
        End Sub

        <WidthColumn(70), AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
        <DisplayName("Código"), Browsable(True)>
        Public ReadOnly Property Codigo As String
            Get
                ' The item's external_data is shown as the code, not its Uber Eats id.
                Return ProdutoBase.external_data
            End Get
        End Property

        <WidthColumn(210), AlignmentColumn(DataGridViewContentAlignment.BottomLeft)>
        <DisplayName("Descrição"), Browsable(True)>
        Public ReadOnly Property Descricao As String
            Get
                ' Only the English translation is read, so title and its translations must both be
                ' non-null.
                Return ProdutoBase.title.translations.en
            End Get
        End Property

        <WidthColumn(75), AlignmentColumn(DataGridViewContentAlignment.MiddleRight)>
        <DisplayName("Preço R$"), Browsable(True)>
        <SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Preco As String
            Get
                ' The price is divided by 100 before formatting. VB's "/" always divides in
                ' floating point, so a price of 1250 becomes 12.5 and shows as 12,50 under pt-BR.
                Return (ProdutoBase.price_info.price / 100).ToString("N2")
            End Get
        End Property

        <WidthColumn(75), AlignmentColumn(DataGridViewContentAlignment.MiddleRight)>
        <DisplayName("Promoção R$"), Browsable(True)>
        <SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Promocao As String
            Get
                ' This is a fixed literal with a comma decimal, so it does not follow the current
                ' culture the way the N2 columns do.
                Return "0,00"
            End Get
        End Property

        <WidthColumn(50), AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
        <DisplayName("Status"), Browsable(True)>
        <SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property StatusBitmap As Bitmap
            Get
                ' Shows a green light when the item is enabled and a red one otherwise.
                ' ItemAtivado defaults to False, so the light is red until a caller sets the flag.
                If ProdutoBase.ItemAtivado Then
                    Return My.Resources.led_circle_green_low
                Else
                    Return My.Resources.led_circle_red_low
                End If
            End Get
        End Property

        <WidthColumn(100), AlignmentColumn(DataGridViewContentAlignment.MiddleLeft)>
        <DisplayName("Categoria"), Browsable(True)>
        Public ReadOnly Property Categoria As String
            Get
                Return ProdutoBase.CategoriaItem
            End Get
        End Property

        <WidthColumn(30)>
        <DisplayName(" "), AlignmentColumn(DataGridViewContentAlignment.MiddleCenter), Browsable(True), SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Acoes As Bitmap
            Get
                Return My.Resources.delivery_acoes_21_space
            End Get
        End Property

    End Class
End Namespace
