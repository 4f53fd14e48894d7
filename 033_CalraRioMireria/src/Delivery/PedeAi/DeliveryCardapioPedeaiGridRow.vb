' Adapts a PedeAi menu item to a grid row: each browsable read-only property becomes a column with
' the width, alignment, caption and sort mode given by its attributes. Each getter reads from the
' wrapped item when called, so the row always shows the item's current values. The status column
' turns the activation flag into a green or red icon.
Imports CalraRio.Mireria.ViewModels.Util
Imports CalraRio.Mireria.ViewModels.Util.DataGrid
Imports System.ComponentModel
Imports System.Windows.Forms


Namespace Delivery.PedeAi

  Public Class DeliveryCardapioPedeaiGridRow
    Implements ILinhaGrid
    ''' <summary>
    ''' Kept out of the generated columns. Every getter below reads this, so it must be set to a
    ''' non-null item.
    ''' </summary>
    <Browsable(False)>
    Public Property ProdutoBase As DeliveryPedeaiItemModel

    Public Sub New(produto As DeliveryPedeaiItemModel)
      Me.ProdutoBase = produto
    End Sub


    <WidthColumn(70), AlignmentColumn(DataGridViewContentAlignment.MiddleCenter),
   DisplayName("Código"), Browsable(True)>
    Public ReadOnly Property Codigo As String
      Get
        Return ProdutoBase.id
      End Get
    End Property

    <WidthColumn(210), AlignmentColumn(DataGridViewContentAlignment.BottomLeft),
     DisplayName("Descrição"), Browsable(True)>
    Public ReadOnly Property Descricao As String
      Get
        Return ProdutoBase.name
      End Get
    End Property

    <WidthColumn(75), AlignmentColumn(DataGridViewContentAlignment.MiddleRight),
     DisplayName("Preço R$"), Browsable(True), SortMode(DataGridViewColumnSortMode.NotSortable)>
    Public ReadOnly Property Preco As String
      Get
        ' Two decimals with current-culture separators, so 1234.5 shows as 1,234.50 under en-US.
        ' As text it would sort alphabetically, so the column is not sortable.
        Return ProdutoBase.Preco.ToString("N2")
      End Get
    End Property

    <WidthColumn(50), AlignmentColumn(DataGridViewContentAlignment.MiddleCenter),
       DisplayName("Status"), Browsable(True), SortMode(DataGridViewColumnSortMode.NotSortable)>
    Public ReadOnly Property StatusBitmap As Bitmap
      Get
        If ProdutoBase.ItemAtivado Then
          Return My.Resources.led_circle_green_low
        Else
          Return My.Resources.led_circle_red_low
        End If
      End Get

    End Property

    <WidthColumn(150), AlignmentColumn(DataGridViewContentAlignment.MiddleLeft),
     DisplayName("Categoria"), Browsable(True)>
    Public ReadOnly Property Categoria As String
      Get
        Return ProdutoBase.category_name
      End Get
    End Property

    <WidthColumn(30), DisplayName(" "),
    AlignmentColumn(DataGridViewContentAlignment.MiddleCenter), Browsable(True), SortMode(DataGridViewColumnSortMode.NotSortable)>
    Public ReadOnly Property Acoes As Bitmap
      Get
        Return My.Resources.delivery_acoes_21_space
      End Get
    End Property

  End Class
End Namespace
