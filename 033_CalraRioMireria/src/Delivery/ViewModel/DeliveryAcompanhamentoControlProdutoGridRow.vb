' Wraps a merchandise record as one row of a delivery tracking grid. The row shows the record's
' code and description as text columns, plus two fixed icon columns for adding and removing. The
' attributes on each property set that column's width, alignment, header and sortability. Each
' getter reads straight from the wrapped record on every access, so the row keeps no copy of its
' values.
Imports System.ComponentModel
Imports CalraRio.Mireria.ViewModels.Util.DataGrid

Namespace Delivery.ViewModel
    Public Class DeliveryAcompanhamentoControlProdutoGridRow : Implements ILinhaGrid

        Public Sub New(mItem As Global.Mireria.DataManager.Modelo.Mercadoria)
            Me.ItemBase = mItem
        End Sub

        ''' <summary>
        ''' Hidden from the grid, so the wrapped record stays reachable from a row without becoming
        ''' a column. Every visible text column reads through it, so it must not be Nothing when the
        ''' grid reads the row.
        ''' </summary>
        <Browsable(False)>
        Public Property ItemBase As Global.Mireria.DataManager.Modelo.Mercadoria

        <WidthColumn(Columns:=50), AlignmentColumn(Alignment:=DataGridViewContentAlignment.MiddleCenter)>
        <DisplayName("Código"), Browsable(True)>
        Public ReadOnly Property Codigo As String
            Get
                Return ItemBase.Codigo
            End Get
        End Property
        <WidthColumn(Columns:=200), AlignmentColumn(Alignment:=DataGridViewContentAlignment.MiddleLeft)>
        <DisplayName("Descrição"), Browsable(True)>
        Public ReadOnly Property Descricao As String
            Get
                Return ItemBase.Descricao
            End Get
        End Property

        <WidthColumn(Columns:=25)>
        <DisplayName(" "), AlignmentColumn(Alignment:=DataGridViewContentAlignment.MiddleCenter), Browsable(True), SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Adicionar As Bitmap
            Get
                Return My.Resources.delivery_mais_21_space
            End Get
        End Property

        <WidthColumn(Columns:=25)>
        <DisplayName(" "), AlignmentColumn(Alignment:=DataGridViewContentAlignment.MiddleCenter), Browsable(True), SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Remover As Bitmap
            Get
                Return My.Resources.delivery_menos_21_space
            End Get
        End Property

    End Class
End Namespace
