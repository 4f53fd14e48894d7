' Wraps a delivery sub-item as one row of the selected-items grid in delivery tracking. The row
' shows code, description and quantity, plus fixed add and remove icon columns. Column layout
' comes from the attributes on each property. Each getter reads the wrapped sub-item when the grid
' asks for it, so values are never cached in the row.
Imports System.ComponentModel
Imports CalraRio.Mireria.ViewModels.Util.DataGrid

Namespace Delivery.ViewModel
    Public Class DeliveryAcompanhamentoControlSelecionadoGridRow : Implements ILinhaGrid

        Public Sub New(mItem As Global.Mireria.DataManager.Modelo.DeliverySubItem)
            Me.ItemBase = mItem
        End Sub

        ''' <summary>
        ''' Not browsable, so it is kept out of the columns. The constructor stores it without a
        ''' check, so a Nothing item makes every text column getter throw.
        ''' </summary>
        <Browsable(False)>
        Public Property ItemBase As Global.Mireria.DataManager.Modelo.DeliverySubItem

        <WidthColumn(Columns:=50), AlignmentColumn(Alignment:=DataGridViewContentAlignment.MiddleCenter)>
        <DisplayName("Código"), Browsable(True)>
        Public ReadOnly Property Codigo As String
            Get
                Return ItemBase.Codigo
            End Get
        End Property

        <WidthColumn(Columns:=180), AlignmentColumn(Alignment:=DataGridViewContentAlignment.MiddleLeft)>
        <DisplayName("Descrição"), Browsable(True)>
        Public ReadOnly Property Descricao As String
            Get
                Return ItemBase.Descricao
            End Get
        End Property

        <WidthColumn(Columns:=40), AlignmentColumn(Alignment:=DataGridViewContentAlignment.MiddleCenter)>
        <DisplayName("Quant"), Browsable(True)>
        <SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Quantidade As String
            Get
                ' The quantity passes from the sub-item as a String with no number formatting,
                ' unlike the N2 price columns in the other rows.
                Return ItemBase.Quantidade
            End Get
        End Property

        <WidthColumn(Columns:=25)>
        <DisplayName(" "), AlignmentColumn(Alignment:=DataGridViewContentAlignment.MiddleCenter)>
        <Browsable(True), SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Adicionar As Bitmap
            Get
                Return My.Resources.delivery_mais_21_space
            End Get
        End Property

        <WidthColumn(Columns:=25)>
        <DisplayName(" "), AlignmentColumn(Alignment:=DataGridViewContentAlignment.MiddleCenter)>
        <Browsable(True), SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Remover As Bitmap
            Get
                Return My.Resources.delivery_menos_21_space
            End Get
        End Property

    End Class
End Namespace
