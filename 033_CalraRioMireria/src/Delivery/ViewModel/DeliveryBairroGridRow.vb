' Wraps a neighbourhood record as a grid row showing its name and delivery fee, with the column
' layout taken from the property attributes.
Imports System.ComponentModel
Imports CalraRio.Mireria.ViewModels.Util.DataGrid

Namespace Delivery.ViewModel
    Public Class DeliveryBairroGridRow : Implements ILinhaGrid

        Public Sub New(mBairro As Global.Mireria.DataManager.Modelo.Bairro)
            Me.BairroBase = mBairro
        End Sub

        <Browsable(False)>
        Public Property BairroBase As Global.Mireria.DataManager.Modelo.Bairro

        ''' <summary>
        ''' No WidthColumn is set here, unlike the fee column, so this width is left to the grid
        ''' utility.
        ''' </summary>
        <AlignmentColumn(Alignment:=DataGridViewContentAlignment.MiddleLeft)>
        <DisplayName("Bairro"), Browsable(True)>
        Public ReadOnly Property Descricao As String
            Get
                Return BairroBase.Bairro
            End Get
        End Property

        <WidthColumn(Columns:=75), AlignmentColumn(Alignment:=DataGridViewContentAlignment.MiddleRight)>
        <DisplayName("Taxa R$"), Browsable(True)>
        <SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property ValorTaxa As String
            Get
                ' "N2" gives two decimals with the current culture's separators; a fee of 5 shows
                ' as 5,00 under pt-BR.
                Return BairroBase.TaxaEntrega.ToString("N2")
            End Get
        End Property

    End Class
End Namespace
