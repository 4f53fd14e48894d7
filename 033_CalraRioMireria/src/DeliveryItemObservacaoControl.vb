' A WinForms user control for editing a delivery item's free-text notes. Setting DeliveryItem
' copies its notes into txtObservacoes and loads the stored observations whose Grupo equals the
' item's Categoria. It then fills the grid and shows the search area only when at least one
' observation exists. Typing in txtPesquisa refilters the grid, and the row buttons add or remove
' that observation's text. Every change to the notes box is written back to
' DeliveryItem.Observacoes.
Option Compare Text

Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports CalraRio.Mireria.Delivery.ViewModel

Public Class DeliveryItemObservacaoControl


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        listaObservacoes = New List(Of RestauranteObservacao)()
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

    Private Sub txtObservacoes_TextChanged(sender As Object, e As EventArgs) Handles txtObservacoes.TextChanged
        Try
            If Not DeliveryItem Is Nothing Then
                ' This also runs when AdicionarObs, RemoverObs or CarregarDados assign the text,
                ' so the item always matches the box.
                DeliveryItem.Observacoes = txtObservacoes.Text
            End If
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    Private Sub dataGridPesquisa_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dataGridPesquisa.CellContentClick
        Try
            ' Clicks on the header row arrive with RowIndex -1 and are ignored.
            If e.RowIndex < 0 Then
                Return
            End If
            Select Case dataGridPesquisa.Columns(e.ColumnIndex).Name
                Case "Adicionar"
                    AdicionarObs()
                Case "Remover"
                    RemoverObs()
            End Select
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    <Category("Data"), Browsable(True), Description("Item do Delivery a ser controlado")>
    Public Property DeliveryItem() As DeliveryItem
        Get
            Return _deliveryItem
        End Get
        Set
            _deliveryItem = Value
            ' Setting Nothing returns early in CarregarDados, leaving the previous text and grid
            ' as they were.
            CarregarDados()
        End Set
    End Property

    Private Sub CarregarDados()

        If DeliveryItem Is Nothing Then Return
        txtObservacoes.Text = DeliveryItem.Observacoes
        Dim DeliveryContextDB = New DeliveryContextDB
        listaObservacoes = DeliveryContextDB.Observacoes.BuscarByField($"Grupo", DeliveryItem.Categoria) 'CARREGO A LISTA COM TODAS OBS
        PopularGrid()
        VisibilidadeComponentes()
    End Sub

    Private Sub PopularGrid()

        ' A null Observacao counts as empty text, and an empty search text matches every row.
        Dim lista = listaObservacoes.Where(Function(w) If(w.Observacao, "").ToLower.Contains(txtPesquisa.Text.ToLower)).ToList
        Dim listaVm As New List(Of DeliveryObservacaoControlGridRow)
        lista.ForEach(Sub(f) listaVm.Add(New DeliveryObservacaoControlGridRow(f)))
        DeliveryUtils.DataGridPopulate(Of DeliveryObservacaoControlGridRow)(dataGridPesquisa, listaVm)

    End Sub

    Private Sub VisibilidadeComponentes()
        Dim existeObs = listaObservacoes.Count > 0
        TableLayoutPesquisa.Visible = existeObs ' If TEM OBS MOSTRO O CAMPO PESQUISA DE OBS 
    End Sub

    Private listaObservacoes As List(Of RestauranteObservacao)
    Private _deliveryItem As DeliveryItem

    Private Function GetItemGrid() As RestauranteObservacao

        Dim vm = CType(dataGridPesquisa.CurrentRow.DataBoundItem, DeliveryObservacaoControlGridRow)
        Return vm.ItemBase
    End Function

    Private Sub AdicionarObs()
        Dim obs = GetItemGrid()
        ' For example, "sem sal" plus "gelo" gives "sem sal gelo", and an empty box gives just
        ' "gelo" after trimming.
        Dim txt = $"{txtObservacoes.Text} {obs.Observacao}"
        txtObservacoes.Text = txt.Trim()
    End Sub

    Private Sub RemoverObs()
        Dim obs = GetItemGrid()
        ' The lookahead removes only the last occurrence. For example, removing "gelo" from "gelo
        ' sem gelo" gives "gelo sem " before cleanup.
        Dim txt = Regex.Replace(txtObservacoes.Text, $"(\b{Regex.Escape(If(obs.Observacao, ""))}\b)(?!.*\1)", "")
        ' Collapses the double spaces left where the text was cut out.
        txt = Regex.Replace(txt, "\s+", " ")
        txtObservacoes.Text = txt.Trim()
    End Sub

End Class
