' Lets the user pick the flavours of a delivery item. Setting DeliveryItem loads candidate
' products from the group linked to the item's category and fills the search grid and the selected
' grid. Adding or removing a flavour changes DeliveryItem.SubItens, then DefinirValor reprices the
' item by average or highest flavour price, and the selected grid and totals are redrawn. Option
' Compare Text makes the = comparison of codes in RemoverItemPesquisa case-insensitive.
Option Compare Text

Imports System.ComponentModel
Imports Mireria.DataManager.Modelo
Imports CalraRio.Mireria.Delivery.ViewModel
Imports Mireria.DataManager
Imports Mireria.DataManager.Util

Public Class DeliveryItemSaborControl

    ''' <summary>
    ''' Compared against the upper-cased calculation type; any other value falls through to the
    ''' highest-price branch of DefinirValor.
    ''' </summary>
    Private Const TipoCalculoMedia As String = "MÉDIA"
    Private Const TipoCalculoMaiorPreco As String = "MAIOR PREÇO"
    ''' <summary>
    ''' Candidate flavours for the current item, replaced on every CarregarDados; the search grid
    ''' only filters this list and never queries again.
    ''' </summary>
    Private listaSabores As New List(Of Mercadoria)
    ''' <summary>
    ''' Stays Nothing until CalculoPrecoId is assigned or DefinirValor first needs it and calls
    ''' SetTipoCalculo.
    ''' </summary>
    Private tipoCalculo As String

#Region "Eventos"
    Private Sub DeliveryItemSaborControl_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Try
            If e.KeyCode = Keys.Enter Then
                PopularGridPesquisa()
            End If
        Catch ex As Exception
            ShowErro(ex, "")
        End Try
    End Sub
    Private Sub txtPesquisa_TextChanged(sender As Object, e As EventArgs) Handles txtPesquisa.TextChanged
        Try
            PopularGridPesquisa()
        Catch ex As Exception
            ShowErro(ex, "")
        End Try
    End Sub

    Private Sub txtPesquisa_KeyUp(sender As Object, e As KeyEventArgs) Handles txtPesquisa.KeyUp
    End Sub

    Private Sub dataGridPesquisa_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dataGridPesquisa.CellContentClick
        Try
            ' A header click reports RowIndex -1 and has no bound row to act on.
            If e.RowIndex < 0 Then Exit Sub
            Dim col = dataGridPesquisa.Columns(e.ColumnIndex).Name

            ' These cases must match the Name of the grid columns, or the click does nothing.
            Select Case col
                Case "Adicionar"
                    AdicionarItemPesquisa()
                Case "Remover"
                    RemoverItemPesquisa()
            End Select
        Catch ex As Exception
            ShowErro(ex, "")
        End Try
    End Sub
    Private Sub dataGridSelecionados_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dataGridSelecionados.CellContentClick
        Try
            If e.RowIndex < 0 Then Exit Sub
            Dim col = dataGridSelecionados.Columns(e.ColumnIndex).Name

            Select Case col
                Case "Remover"
                    RemoverItemSelecionado()
            End Select
        Catch ex As Exception
            ShowErro(ex, "")
        End Try
    End Sub
#End Region
#Region "Properties"
    Private _deliveryItem As DeliveryItem

    <System.ComponentModel.Description("Item do Delivery a ser controlado")>
    <System.ComponentModel.Category("Data")>
    <System.ComponentModel.Browsable(True)>
    Public Property DeliveryItem As DeliveryItem
        Get
            Return _deliveryItem
        End Get
        Set(value As DeliveryItem)
            _deliveryItem = value
            ' Assigning the item reloads the candidate list and both grids, so the item should be
            ' set after the control's grids exist.
            CarregarDados()
        End Set
    End Property


    Private _quantidadeMaxima As Integer

    <System.ComponentModel.Description("Quantidade máxima de sabores")>
    <System.ComponentModel.Category("Data")>
    <System.ComponentModel.Browsable(True)>
    <DefaultValue(0)>
    Public Property QuantidadeMaxima As Integer
        Get
            Return _quantidadeMaxima
        End Get
        Set(value As Integer)
            _quantidadeMaxima = value
            ' Redraws the remaining count; if the item is not set yet, ExibirTotais returns
            ' without change.
            ExibirTotais()
        End Set
    End Property

    ''' <summary>
    ''' The default is stored here but only resolved into tipoCalculo lazily, when DefinirValor
    ''' first runs.
    ''' </summary>
    Private _calculoPrecoId As Integer = 2

    <System.ComponentModel.Description("Id do tipo de calculo de preço da Pizza")>
    <System.ComponentModel.Category("Data")>
    <System.ComponentModel.Browsable(True)>
    <DefaultValue(2)>
    Public Property CalculoPrecoId As Integer
        Get
            Return _calculoPrecoId
        End Get
        Set(value As Integer)
            _calculoPrecoId = value
            SetTipoCalculo()
        End Set
    End Property

#End Region

    Private Sub CarregarDados()
        If DeliveryItem Is Nothing Then Exit Sub

        Dim db = New DeliveryContextDB
        ' Finds the group named by the item's category; quotes are doubled so the text stays a
        ' valid SQL literal, and a Nothing category becomes an empty string.
        Dim grupoSabor = db.Grupos.BuscarByWhere($"{NameOf(Grupo.Grupo)} = '{If(DeliveryItem.Categoria, "").Replace("'", "''")}'").FirstOrDefault

        If grupoSabor IsNot Nothing Then
            ' Flavours are the products of that group's GrupoAcompanhamento with a sale price
            ' above zero; with no matching group the list is left empty.
            listaSabores = db.Produtos.BuscarByWhere($"{NameOf(Mercadoria.Grupo)} = '{If(grupoSabor.GrupoAcompanhamento, "").Replace("'", "''")}' AND 
                                                                {NameOf(Mercadoria.PrecoVenda)} > 0")
        Else
            listaSabores = New List(Of Mercadoria)
        End If

        PopularGridPesquisa()
        PopularGridSelecionados()
    End Sub

    Private Sub SetTipoCalculo()
        Dim controle = ControleFactory(Of RestauranteTipoCalculo).GetLocal

        Dim calcPreco = controle.BuscarById(CalculoPrecoId)

        If calcPreco IsNot Nothing Then
            If Not String.IsNullOrEmpty(calcPreco.TipoCalculo) Then
                tipoCalculo = calcPreco.TipoCalculo.ToUpper
                Return
            End If
        End If

        ' Reached when the id is not found or its type is empty, so highest price is the fallback.
        tipoCalculo = TipoCalculoMaiorPreco
    End Sub

    Private Sub PopularGridPesquisa()


        ' Case-insensitive substring match on description, code or reference; an empty search box
        ' keeps every candidate.
        Dim listaSaboresDisponiveis = listaSabores.Where(Function(w) w.Descricao.ToLower.Contains(txtPesquisa.Text.ToLower) Or
                                                                                                    w.Codigo.ToLower.Contains(txtPesquisa.Text.ToLower) Or
                                                                                                    w.Referencia.ToLower.Contains(txtPesquisa.Text.ToLower)
                                                                                                    ).ToList

        Dim listaViewModels = New List(Of DeliveryAdicionalControlProdutoGridRow)

        listaSaboresDisponiveis.ForEach(Sub(f)
                                            listaViewModels.Add(New DeliveryAdicionalControlProdutoGridRow(f))
                                        End Sub)

        DeliveryUtils.DataGridPopulate(dataGridPesquisa, listaViewModels)
    End Sub

    Private Sub PopularGridSelecionados()
        If DeliveryItem Is Nothing Then Exit Sub


        Dim listaViewModels = New List(Of DeliverySaborControlSelecionadoGridRow)
        DeliveryItem.Sabores().ForEach(Sub(f)
                                           listaViewModels.Add(New DeliverySaborControlSelecionadoGridRow(f))
                                       End Sub)

        DeliveryUtils.DataGridPopulate(dataGridSelecionados, listaViewModels)
        ExibirTotais()
    End Sub

    Private Sub ExibirTotais()
        If DeliveryItem Is Nothing Then Exit Sub
        ' With a maximum of 3 and two flavours of quantity 1, this shows 1; it can go negative if
        ' the maximum is lowered after selection.
        Dim disponiveis = QuantidadeMaxima - DeliveryItem.Sabores.Sum(Function(s) s.Quantidade)

        lblRestantes.Text = disponiveis
        lblTotal.Text = DeliveryItem.Preco.ToString("N2")
    End Sub

    Private Sub DefinirValor()
        Dim valorItem As Double = 0


        If tipoCalculo Is Nothing Then SetTipoCalculo()

        'Media
        If tipoCalculo.Equals(TipoCalculoMedia) Then
            Dim quantidade = DeliveryItem.Sabores.Sum(Function(s) s.Quantidade)
            Dim valor = DeliveryItem.Sabores.Sum(Function(s) s.Preco)

            ' Averages the summed prices over the summed quantities; flavours at 40 and 50 with
            ' quantity 1 each give 90 / 2 = 45. With no flavours the price becomes 0.
            If quantidade > 0 And valor > 0 Then
                valorItem = valor / quantidade
            End If
        Else
            ' Flavours at 40 and 50 give 50; an empty list gives 0.
            Dim maiorPreco = If(DeliveryItem.Sabores.Any, DeliveryItem.Sabores.Max(Function(m) m.Preco), 0)

            If maiorPreco > 0 Then
                valorItem = maiorPreco
            End If
        End If

        ' The rounded price is written before SetTotal so the total is computed from it.
        DeliveryItem.Preco = Math.Round(valorItem, 2)
        DeliveryItem.SetTotal()
    End Sub

    Private Function ValidarQuantidade() As Boolean
        ' Counts the flavour about to be added, so with a maximum of 0 every addition is refused.
        Dim qtd = DeliveryItem.Sabores.Sum(Function(s) s.Quantidade) + 1

        If qtd > QuantidadeMaxima Then
            ShowInfo("Quantidade máxima já foi atingida.")
            Return False
        End If

        Return True
    End Function

    Private Function GetItemGridPesquisa() As Mercadoria
        ' Acts on the grid's current row rather than on the clicked event row.
        Dim rowModel = CType(dataGridPesquisa.CurrentRow.DataBoundItem, DeliveryAdicionalControlProdutoGridRow)
        Return rowModel.ItemBase
    End Function


    Private Function GetItemGridSelecionados() As DeliverySubItem
        Dim rowModel = CType(dataGridSelecionados.CurrentRow.DataBoundItem, DeliverySaborControlSelecionadoGridRow)
        Return rowModel.ItemBase
    End Function

    Private Sub AdicionarItemPesquisa()
        If Not ValidarQuantidade() Then Exit Sub

        Dim item = GetItemGridPesquisa()

        ' Every addition creates a new sub-item of quantity 1, even when the same flavour is
        ' already selected.
        DeliveryItem.SubItens.Add(New DeliverySubItem With {.Codigo = item.Codigo,
                                                            .Descricao = item.Descricao,
                                                            .Quantidade = 1,
                                                            .Preco = item.PrecoVenda,
                                                            .PizzaSabor = True})

        'dentro de uma pizza não pode ter item com quantidade 2
        DefinirValor()

        ' Runs after DefinirValor so the total label shows the new price.
        PopularGridSelecionados()
    End Sub
    Private Sub RemoverItemPesquisa()
        Dim item = GetItemGridPesquisa()
        ' Removes only the first selected flavour with that code; when none matches, nothing
        ' changes and no repricing happens.
        Dim ItemRemover = DeliveryItem.Sabores.Where(Function(w) w.Codigo = item.Codigo).FirstOrDefault

        If ItemRemover Is Nothing Then
            Return
        End If

        DeliveryItem.SubItens.Remove(ItemRemover)
        DefinirValor()
        PopularGridSelecionados()
    End Sub

    Private Sub RemoverItemSelecionado()
        Dim itemsubItem = GetItemGridSelecionados()

        If itemsubItem Is Nothing Then Exit Sub

        ' Removing, then repricing, then refreshing keeps the grid, remaining count and price
        ' consistent.
        DeliveryItem.SubItens.Remove(itemsubItem)

        DefinirValor()

        PopularGridSelecionados()
    End Sub

End Class
