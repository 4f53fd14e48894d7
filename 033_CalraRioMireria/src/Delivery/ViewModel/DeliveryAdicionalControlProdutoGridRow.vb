' Wraps a merchandise record as a row of the add-on selection grid, showing code, description and
' sale price plus add and remove icon columns. Column width, alignment, header and sorting come
' from attributes in the grid utility namespace. They are written fully qualified here because
' this file does not import that namespace. Getters read the wrapped record each time, so the row
' holds no copy of its values.
Imports System.ComponentModel

Namespace Delivery.ViewModel
    Public Class DeliveryAdicionalControlProdutoGridRow
        Implements ViewModels.Util.DataGrid.ILinhaGrid

        Public Sub New(mItem As Global.Mireria.DataManager.Modelo.Mercadoria)
            Me.ItemBase = mItem
        End Sub

        ''' <summary>
        ''' Excluded from the grid columns. It must be set, since every text column dereferences it.
        ''' </summary>
        <Browsable(False)>
        Public Property ItemBase As Global.Mireria.DataManager.Modelo.Mercadoria

        <ViewModels.Util.DataGrid.WidthColumn(Columns:=50),
            ViewModels.Util.DataGrid.AlignmentColumn(Alignment:=DataGridViewContentAlignment.MiddleCenter)>
        <DisplayName("Código"), Browsable(True)>
        Public ReadOnly Property Codigo As String
            Get
                Return ItemBase.Codigo
            End Get
        End Property

        <ViewModels.Util.DataGrid.WidthColumn(Columns:=160),
            ViewModels.Util.DataGrid.AlignmentColumn(Alignment:=DataGridViewContentAlignment.MiddleLeft)>
        <DisplayName("Descrição"), Browsable(True)>
        Public ReadOnly Property Descricao As String
            Get
                Return ItemBase.Descricao
            End Get
        End Property

        <ViewModels.Util.DataGrid.WidthColumn(Columns:=50),
            ViewModels.Util.DataGrid.AlignmentColumn(Alignment:=DataGridViewContentAlignment.MiddleRight)>
        <DisplayName("Preço R$"), Browsable(True)>
        <ViewModels.Util.DataGrid.SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Preco As String
            Get
                ' "N2" formats with two decimals and group separators under the current culture. A
                ' sale price of 1234.5 shows as 1.234,50 under pt-BR or as 1,234.50 under en-US.
                Return ItemBase.PrecoVenda.ToString("N2")
            End Get
        End Property

        <ViewModels.Util.DataGrid.WidthColumn(Columns:=25)>
        <DisplayName(" "), ViewModels.Util.DataGrid.AlignmentColumn(Alignment:=DataGridViewContentAlignment.MiddleCenter)>
        <Browsable(True), ViewModels.Util.DataGrid.SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Adicionar As Bitmap
            Get
                ' Every row returns the same plus icon. The single-space header leaves the column
                ' visually unlabeled.
                Return My.Resources.delivery_mais_21_space
            End Get
        End Property

        <ViewModels.Util.DataGrid.WidthColumn(Columns:=25)>
        <DisplayName(" "), ViewModels.Util.DataGrid.AlignmentColumn(Alignment:=DataGridViewContentAlignment.MiddleCenter)>
        <Browsable(True), ViewModels.Util.DataGrid.SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Remover As Bitmap
            Get
                Return My.Resources.delivery_menos_21_space
            End Get
        End Property

    End Class
End Namespace
