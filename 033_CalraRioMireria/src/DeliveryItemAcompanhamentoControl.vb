' Lets the user pick accompaniments for one delivery item within a maximum count. Assigning
' DeliveryItem loads the candidate products tied to the item's category group, then fills a search
' grid and a grid of already selected accompaniments. The search grid is refiltered from the
' loaded list as the search text changes. Add and remove clicks in either grid change quantities
' or entries and then either rebuild the selected grid or just repaint it, while a label tracks
' how many accompaniments are still allowed.
Option Compare Text

Imports Mireria.DataManager.Modelo
Imports CalraRio.Mireria.Delivery.ViewModel
Imports System.ComponentModel

Public Class DeliveryItemAcompanhamentoControl

    ''' <summary>
    ''' Candidate products loaded by CarregarDados and filtered by PopularGridPesquisa; it starts
    ''' empty, so searching before DeliveryItem is set gives an empty grid.
    ''' </summary>
    Dim listaAcompanhamentos As New List(Of Mercadoria)

    ''' <summary>
    ''' Pressing Enter anywhere in the control reruns the current search filter.
    ''' </summary>
    Private Sub DeliveryItemAcompanhamentoControl_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Try
            If e.KeyCode = Keys.Enter Then
                PopularGridPesquisa()
            End If
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Refilters on every keystroke, so the search grid always matches the text box.
    ''' </summary>
    Private Sub txtPesquisa_TextChanged(sender As Object, e As EventArgs) Handles txtPesquisa.TextChanged
        Try
            PopularGridPesquisa()
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    Private Sub txtPesquisa_KeyUp(sender As Object, e As KeyEventArgs) Handles txtPesquisa.KeyUp
    End Sub

    ''' <summary>
    ''' RowIndex below zero is the header row and is ignored. Because of Option Compare Text, the
    ''' column-name checks are case-insensitive, and clicks on any other column do nothing.
    ''' </summary>
    Private Sub dataGridPesquisa_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dataGridPesquisa.CellContentClick
        Try
            If e.RowIndex >= 0 Then
                Dim colunaEvento As String = dataGridPesquisa.Columns(e.ColumnIndex).Name

                If colunaEvento = "Adicionar" Then
                    AdicionarItemPesquisa()
                ElseIf colunaEvento = "Remover" Then
                    RemoverItemPesquisa()
                End If
            End If
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same dispatch as the search grid, but the actions work on the selected grid's current row.
    ''' </summary>
    Private Sub dataGridSelecionados_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dataGridSelecionados.CellContentClick
        Try
            If e.RowIndex >= 0 Then
                Dim colunaEvento As String = dataGridSelecionados.Columns(e.ColumnIndex).Name

                If colunaEvento = "Adicionar" Then
                    AdicionarItemSelecionado()
                ElseIf colunaEvento = "Remover" Then
                    RemoverItemSelecionado()
                End If
            End If
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

#Region "Properties"
    <Category("Data")>
    <Browsable(True)>
    <Description("Item do Delivery a ser controlado")>
    Public Property DeliveryItem As DeliveryItem
        Get
            Return _deliveryItem
        End Get
        Set(value As DeliveryItem)
            _deliveryItem = value
            CarregarDados()
        End Set
    End Property
    Private _deliveryItem As DeliveryItem

    <Category("Data")>
    <Browsable(True)>
    <Description("Quantidade máxima de acompanhamentos")>
    <DefaultValue(0)>
    Public Property QuantidadeMaxima As Integer
        Get
            Return _quantidadeMaxima
        End Get
        Set(value As Integer)
            ' The label is only refreshed when an item exists, because
            ' ExibirAcompanhamentosRestantes reads DeliveryItem. With the default of 0,
            ' ValidarQuantidade refuses every add.
            _quantidadeMaxima = value
            If DeliveryItem IsNot Nothing Then ExibirAcompanhamentosRestantes
        End Set
    End Property
    Private _quantidadeMaxima As Integer

#End Region

#Region "Inicializacao"

    ''' <summary>
    ''' Finds the Grupo whose Grupo field equals the item's Categoria, then loads the products whose
    ''' Grupo equals that group's GrupoAcompanhamento. Single quotes are doubled so the values can
    ''' sit inside the quoted where text. If no group matches, the list is empty.
    ''' </summary>
    Private Sub CarregarDados()
        If DeliveryItem IsNot Nothing Then
            Dim context As New DeliveryContextDB
            Dim grupoEncontrado = context.Grupos.BuscarByWhere($"{NameOf(Grupo.Grupo)} = '{Replace(CStr(DeliveryItem.Categoria), "'", "''")}'").FirstOrDefault
            If grupoEncontrado IsNot Nothing Then
                listaAcompanhamentos = context.Produtos.BuscarByWhere($"{NameOf(Mercadoria.Grupo)} = '{Replace(CStr(grupoEncontrado.GrupoAcompanhamento), "'", "''")}'")
            Else
                listaAcompanhamentos = New List(Of Mercadoria)
            End If
            PopularGridPesquisa()
            PopularGridSelecionados()
        End If
    End Sub

    ''' <summary>
    ''' Keeps products whose Descricao, Codigo or Referencia contains the search text, ignoring
    ''' case. An empty search text matches every product.
    ''' </summary>
    Private Sub PopularGridPesquisa()

        Dim produtos As List(Of Mercadoria) = listaAcompanhamentos.Where(Function(w) w.Descricao.ToLower.Contains(txtPesquisa.Text.ToLower) _
                       Or w.Codigo.ToLower.Contains(txtPesquisa.Text.ToLower) _
                       Or w.Referencia.ToLower.Contains(txtPesquisa.Text.ToLower)).ToList

        Dim listaViewModels As New List(Of DeliveryAcompanhamentoControlProdutoGridRow)
        produtos.ForEach(Sub(f) listaViewModels.Add(New DeliveryAcompanhamentoControlProdutoGridRow(f)))
        DeliveryUtils.DataGridPopulate(Of DeliveryAcompanhamentoControlProdutoGridRow)(dataGridPesquisa, listaViewModels)
    End Sub

    ''' <summary>
    ''' Rebinds the grid from the current Acompanhamentos and updates the label. Callers use it when
    ''' an entry is added or removed; when only a quantity changes, they just repaint.
    ''' </summary>
    Private Sub PopularGridSelecionados()
        If DeliveryItem IsNot Nothing Then
            Dim listaViewModels As New List(Of DeliveryAcompanhamentoControlSelecionadoGridRow)
            DeliveryItem.Acompanhamentos.ForEach(Sub(s) listaViewModels.Add(New DeliveryAcompanhamentoControlSelecionadoGridRow(s)))
            DeliveryUtils.DataGridPopulate(Of DeliveryAcompanhamentoControlSelecionadoGridRow)(dataGridSelecionados, listaViewModels)
            ExibirAcompanhamentosRestantes
        End If
    End Sub

    ''' <summary>
    ''' For example, a maximum of 3 with quantities 1 and 1 shows 1. Passing True repaints the
    ''' selected grid so a changed Quantidade appears without rebinding.
    ''' </summary>
    Private Sub ExibirAcompanhamentosRestantes(Optional dataGridRefresh As Boolean = False)
        Dim qtdeRestantes As Double = QuantidadeMaxima - DeliveryItem.Acompanhamentos.Sum(Function(s) s.Quantidade)
        lblRestantes.Text = qtdeRestantes

        If dataGridRefresh Then
            dataGridSelecionados.Refresh
        End If
    End Sub

    ''' <summary>
    ''' Checks that one more unit still fits. For example, a maximum of 3 with a current sum of 3
    ''' gives 4 &gt; 3, so the add is refused with a message. The remove paths never call this.
    ''' </summary>
    Private Function ValidarQuantidade() As Boolean
        Dim qtdeAtual As Double = DeliveryItem.Acompanhamentos.Sum(Function(s) s.Quantidade) + 1

        If qtdeAtual > QuantidadeMaxima Then
            DeliveryUtils.ShowInfo("Quantidade máxima já foi atingida.")
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns the product behind the search grid's current row, so a current row must exist.
    ''' </summary>
    Private Function GetItemGridPesquisa() As Mercadoria
        Dim viewModel As DeliveryAcompanhamentoControlProdutoGridRow = dataGridPesquisa.CurrentRow.DataBoundItem
        Return viewModel.ItemBase
    End Function

    Private Function GetItemGridSelecionados() As DeliverySubItem
        Dim viewModel As DeliveryAcompanhamentoControlSelecionadoGridRow = dataGridSelecionados.CurrentRow.DataBoundItem
        Return viewModel.ItemBase
    End Function

#End Region

#Region "ADD e REMOVE"
    ''' <summary>
    ''' Entries are matched by Codigo. A new product becomes a sub-item with quantity 1 and the grid
    ''' is rebuilt, while an existing one is incremented.
    ''' </summary>
    Private Sub AdicionarItemPesquisa()
        If Not ValidarQuantidade() Then
            Exit Sub
        End If

        Dim produto As Mercadoria = GetItemGridPesquisa()
        Dim item As DeliverySubItem = DeliveryItem.Acompanhamentos.Where(Function(w) w.Codigo = produto.Codigo).FirstOrDefault

        If item Is Nothing Then
            DeliveryItem.SubItens.Add(New DeliverySubItem With {
                .Codigo = produto.Codigo,
                .Descricao = produto.Descricao,
                .Quantidade = 1})
            PopularGridSelecionados()
        Else
            item.Quantidade += 1
            ExibirAcompanhamentosRestantes(True)
        End If
    End Sub

    ''' <summary>
    ''' Does nothing if the product isn't selected. At quantity 1 the entry is removed and the grid
    ''' is rebuilt; otherwise the quantity is decremented.
    ''' </summary>
    Private Sub RemoverItemPesquisa()
        Dim selectedProduto As Mercadoria = GetItemGridPesquisa()
        Dim item = DeliveryItem.Acompanhamentos.Where(Function(w) w.Codigo = selectedProduto.Codigo).FirstOrDefault
        If item IsNot Nothing Then
            If item.Quantidade = 1 Then
                DeliveryItem.SubItens.Remove(item)
                PopularGridSelecionados()
            Else
                item.Quantidade -= 1
                ExibirAcompanhamentosRestantes(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Increments the selected row's entry, but only after the maximum check passes.
    ''' </summary>
    Private Sub AdicionarItemSelecionado()
        If Not ValidarQuantidade() Then
            Exit Sub
        End If

        Dim item As DeliverySubItem = GetItemGridSelecionados()
        If item IsNot Nothing Then
            item.Quantidade += 1
            ExibirAcompanhamentosRestantes(True)
        End If
    End Sub

    ''' <summary>
    ''' Works like RemoverItemPesquisa, but on the entry in the selected grid's current row.
    ''' </summary>
    Private Sub RemoverItemSelecionado()
        Dim item As DeliverySubItem = GetItemGridSelecionados()
        If item IsNot Nothing Then
            If item.Quantidade = 1 Then
                DeliveryItem.SubItens.Remove(item)
                PopularGridSelecionados()
            Else
                item.Quantidade -= 1
                ExibirAcompanhamentosRestantes(True)
            End If
        End If
    End Sub
#End Region

End Class
