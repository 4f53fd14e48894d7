' Lets the user pick a neighbourhood that has a delivery fee. Load queries the database once into
' _listaBairros, and every change to the search text rebuilds the grid from that cached list.
' Confirming, by button or F3, copies the grid's current row into _bairroSelecionado and sets
' DialogResult to OK only when a row is selected. Escape or the cancel button just closes the
' form.
Imports CalraRio.Mireria.Delivery.ViewModel
Imports Mireria.DataManager.Modelo

Public Class frmDeliveryTaxaEntrega

    Private _bairroSelecionado As Bairro
    ''' <summary>
    ''' Loaded once at form load; searching filters this list rather than querying again.
    ''' </summary>
    Private _listaBairros As List(Of Bairro)

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmDeliveryTaxaEntrega_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            CarregarDados()
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "Não foi possível carregar os bairros. Erro: ")
            ' On a load failure the form closes instead of showing an empty grid.
            Close()
        End Try
    End Sub

    Private Sub frmDeliveryTaxaEntrega_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Try
            If e.KeyCode = Keys.Escape Then
                Call Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Keys.F3 Then
                Call Confirmar()
                Exit Sub
            End If
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    Private Sub txtPesquisa_TextChanged(sender As Object, e As EventArgs) Handles txtPesquisa.TextChanged
        Try
            PopularGrid()
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    Private Sub txtPesquisa_KeyUp(sender As Object, e As KeyEventArgs) Handles txtPesquisa.KeyUp

    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Try
            Cancelar()
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click
        Try
            Confirmar()
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    Public ReadOnly Property BairroSelecionado As Bairro
        Get
            Return _bairroSelecionado
        End Get
    End Property

    Private Sub CarregarDados()
        Dim contextDB = New DeliveryContextDB()
        ' Excludes rows with no name or a fee of zero or less, so PopularGrid can call ToLower on
        ' Bairro without meeting Nothing.
        Dim bairros = contextDB.Bairros.BuscarByWhere($"{Bairro.Campos.Bairro} IS NOT NULL AND {Bairro.Campos.TaxaEntrega} > 0")
        _listaBairros = bairros.OrderBy(Function(f) f.Bairro).ToList()
        PopularGrid()
    End Sub

    Private Sub PopularGrid()
        Dim pesquisa = txtPesquisa.Text
        ' Case-insensitive substring match; an empty search keeps every row, and "cen" matches
        ' "Centro".
        Dim bairros = _listaBairros.Where(Function(w) w.Bairro.ToLower().Contains(pesquisa.ToLower())).OrderBy(Function(o) o.Bairro).ToList()
        Dim rows = New List(Of DeliveryBairroGridRow)
        bairros.ForEach(Sub(f) rows.Add(New DeliveryBairroGridRow(f)))
        DeliveryUtils.DataGridPopulate(dataGridBairros, rows)
    End Sub
    Private Sub SelecionarBairro()
        If dataGridBairros.CurrentRow Is Nothing Then Return
        ' The cast relies on the grid being bound to DeliveryBairroGridRow items, as PopularGrid
        ' binds it.
        Dim bairroRow = CType(dataGridBairros.CurrentRow.DataBoundItem, DeliveryBairroGridRow)
        _bairroSelecionado = bairroRow.BairroBase
    End Sub
    Private Sub Cancelar()
        Close()
    End Sub

    Private Sub Confirmar()
        SelecionarBairro()
        If BairroSelecionado Is Nothing Then
            DeliveryUtils.ShowInfo("Um bairro deve ser selecionado.")
            Return
        End If

        ' For a form shown with ShowDialog, setting DialogResult closes it, and the caller then
        ' reads BairroSelecionado.
        DialogResult = DialogResult.OK
    End Sub

End Class
