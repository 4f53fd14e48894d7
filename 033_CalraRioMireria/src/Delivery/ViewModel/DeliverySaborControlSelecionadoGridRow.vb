' Wraps a delivery sub-item as a row of the selected-flavours grid, showing code, description and
' price. Only a remove icon column is declared, with no add column. Layout comes from the property
' attributes, and each getter reads the wrapped sub-item whenever the grid asks.
Imports System.ComponentModel
Imports CalraRio.Mireria.ViewModels.Util.DataGrid

Namespace Delivery.ViewModel
    Public Class DeliverySaborControlSelecionadoGridRow : Implements ILinhaGrid

        Public Sub New(mItem As Global.Mireria.DataManager.Modelo.DeliverySubItem)
            Me.ItemBase = mItem
        End Sub

        ''' <summary>
        ''' Hidden from the columns. Every visible text column reads through it, so it must not be
        ''' Nothing.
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

        <WidthColumn(Columns:=175), AlignmentColumn(Alignment:=DataGridViewContentAlignment.MiddleLeft)>
        <DisplayName("Descrição"), Browsable(True)>
        Public ReadOnly Property Descricao As String
            Get
                Return ItemBase.Descricao
            End Get
        End Property

        <WidthColumn(Columns:=50), AlignmentColumn(Alignment:=DataGridViewContentAlignment.MiddleRight)>
        <DisplayName("Preço R$"), Browsable(True)>
        <SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Preco As String
            Get
                ' "N2" formats with two decimals and current-culture separators; a price of 3.5
                ' shows as 3,50 under pt-BR.
                Return ItemBase.Preco.ToString("N2")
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
