' Lets the user attach add-on products to one delivery item. Setting DeliveryItem loads sellable
' add-on and side-dish products into a search grid, and the item's chosen add-ons into a second
' grid. Typing refilters the search grid from the cached list without querying again. Add and
' Remove buttons in either grid raise or lower a sub-item's quantity, creating it at one and
' deleting it instead of going below one; the item's totals and the total label are then
' recalculated. Option Compare Text makes the product-code and column-name comparisons below
' ignore case.
Option Compare Text

Imports System.ComponentModel
Imports CalraRio.Mireria.Delivery.ViewModel
Imports CalraRio.Mireria.Delivery.Interfaces
Imports Mireria.DataManager.Modelo

Public Class DeliveryItemAdicionalControl

    'Todas as mercadorias
    Dim listaAdicionais As New List(Of Mercadoria)

    Private _deliveryItem As Global.Mireria.DataManager.Modelo.DeliveryItem


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub DeliveryItemAdicionaisControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try


        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try

    End Sub

#Region "Pesquisa Mercadorias"

    ''' <summary>
    ''' Each keystroke rebuilds the search grid from the cached list with no new query.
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

    Private Sub dataGridPesquisa_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dataGridPesquisa.CellContentClick

        Try

            ' A negative row index means the header was clicked, which has no product behind it.
            If e.RowIndex < 0 Then Exit Sub

            Dim nomeBotao = dataGridPesquisa.Columns(e.ColumnIndex).Name

            ' Under Option Compare Text a column named "adicionar" or "ADICIONAR" also matches.
            If nomeBotao = "Adicionar" Then

                AdicionarItemPesquisa()

            ElseIf nomeBotao = "Remover" Then

                RemoverItemPesquisa()

            End If

        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try

    End Sub

    Private Sub dataGridSelecionados_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dataGridSelecionados.CellContentClick

        Try

            If e.RowIndex < 0 Then Exit Sub

            Dim nomeBotao = dataGridSelecionados.Columns(e.ColumnIndex).Name

            If nomeBotao = "Adicionar" Then

                AdicionarItemSelecionado()

            ElseIf nomeBotao = "Remover" Then

                RemoverItemSelecionado()

            End If

        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try

    End Sub

#End Region


    ''' <summary>
    ''' Setting this property runs the product query and fills both grids; setting it to Nothing
    ''' leaves the grids as they were.
    ''' </summary>
    <Description("Item do Delivery a ser controlado")>
    <Category("Data")>
    <Browsable(True)>
    Public Property DeliveryItem As Global.Mireria.DataManager.Modelo.DeliveryItem
        Get
            Return _deliveryItem
        End Get
        Set
            _deliveryItem = Value
            CarregarDados()
        End Set
    End Property


#Region "Carregar Dados de Busca"

    Private Sub CarregarDados()

        'Se tem item ...
        If DeliveryItem IsNot Nothing Then

            Dim repoProdutos = New DeliveryContextDB

            ' Keeps products whose Grupo is adicional or acompanhamento, whose PrecoVenda is above
            ' zero and whose NaoVender flag is zero; the parentheses make the price and flag tests
            ' apply to both groups.
            Dim where = $"({NameOf(Mercadoria.Grupo)} = 'adicional' OR 
                             {NameOf(Mercadoria.Grupo)} = 'acompanhamento') AND 
                             {NameOf(Mercadoria.PrecoVenda)} > 0 AND 
                             {NameOf(Mercadoria.NaoVender)} = 0"

            listaAdicionais = repoProdutos.Produtos.BuscarByWhere(where)

            PopularGridPesquisa()

            PopularGridSelecionados()

        End If

    End Sub

#End Region


#Region "Grid"

    Private Sub PopularGridPesquisa()

        Dim listaViewModel As New List(Of DeliveryAdicionalControlProdutoGridRow)
        ' The box text and the fields are lower-cased, so "QUE" matches a description "Queijo"; a
        ' row is kept if the description, code or reference contains the text.
        Dim listaFiltrada = listaAdicionais.Where(Function(w) w.Descricao.ToLower.Contains(txtPesquisa.Text.ToLower) Or w.Codigo.ToLower.Contains(txtPesquisa.Text.ToLower) Or w.Referencia.ToLower.Contains(txtPesquisa.Text.ToLower)).ToList
        listaFiltrada.ForEach(Sub(f)
                                  listaViewModel.Add(New DeliveryAdicionalControlProdutoGridRow(f))
                              End Sub)

        DeliveryUtils.DataGridPopulate(dataGridPesquisa, listaViewModel)


    End Sub

    Private Sub PopularGridSelecionados()

        If DeliveryItem IsNot Nothing Then

            Dim listaViewModel As New List(Of DeliveryAdicionalControlSelecionadoGridRow)
            Me.DeliveryItem.Adicionais.ForEach(Sub(f)
                              listaViewModel.Add(New DeliveryAdicionalControlSelecionadoGridRow(f))
                          End Sub)

            DeliveryUtils.DataGridPopulate(dataGridSelecionados, listaViewModel)

            ' No refresh is needed here because the grid was just repopulated with fresh rows.
            SomarTotais(False)

        End If

    End Sub

    ''' <summary>
    ''' Item totals are recomputed before the label is summed, so the label matches the updated
    ''' sub-item totals, for example 2.50 and 4.00 give "6.50" in two-decimal culture format. Pass
    ''' True only when quantities changed in place, since the bound rows are kept and only need
    ''' repainting.
    ''' </summary>
    Private Sub SomarTotais(Optional dataGridRefresh As Boolean = False)

        DeliveryItem.SetAdicionaisTotal()
        DeliveryItem.SetTotal()

        lblTotal.Text = DeliveryItem.Adicionais.Sum(Function(s) s.Total).ToString("N2")

        If dataGridRefresh Then dataGridSelecionados.Refresh()

    End Sub

    Private Function GetItemGridPesquisa() As Mercadoria

        ' Clicking a cell makes its row current, so this returns the product on the clicked row.
        Dim itemGrid = DirectCast(Me.dataGridPesquisa.CurrentRow.DataBoundItem, DeliveryAdicionalControlProdutoGridRow)
        Return itemGrid.ItemBase

    End Function

    Private Function GetItemGridSelecionados() As DeliverySubItem

        Dim itemGrid = DirectCast(Me.dataGridSelecionados.CurrentRow.DataBoundItem, DeliveryAdicionalControlSelecionadoGridRow)
        Return itemGrid.ItemBase

    End Function


#Region "Carregar Itens"

    Private Sub AdicionarItemPesquisa()

        Dim itemAdicional = GetItemGridPesquisa()

        ' The match is looked up in Adicionais, while a new entry is appended to SubItens; the
        ' selected grid is then rebuilt from Adicionais.
        Dim adicionar = DeliveryItem.Adicionais.Where(Function(w) w.Codigo = itemAdicional.Codigo).FirstOrDefault

        If adicionar Is Nothing Then

            DeliveryItem.SubItens.Add(New DeliverySubItem With {
                                             .Codigo = itemAdicional.Codigo,
                                             .Descricao = itemAdicional.Descricao,
                                             .Preco = itemAdicional.PrecoVenda,
                                             .Quantidade = 1,
                                             .Total = .GetTotal
        })

            PopularGridSelecionados()

        Else

            adicionar.Quantidade += 1
            adicionar.SetTotal()

            SomarTotais(True)

        End If

    End Sub

    Private Sub RemoverItemPesquisa()

        Dim itemAdicional = GetItemGridPesquisa()

        Dim itemCarrinho = DeliveryItem.Adicionais.Where(Function(w) w.Codigo = itemAdicional.Codigo).FirstOrDefault

        If itemCarrinho Is Nothing Then
            Exit Sub
        End If

        ' A quantity of one is removed outright rather than dropped to zero; a quantity of 3
        ' becomes 2 on the other branch.
        If itemCarrinho.Quantidade = 1 Then

            DeliveryItem.SubItens.Remove(itemCarrinho)
            PopularGridSelecionados()

        Else
            itemCarrinho.Quantidade -= 1
            itemCarrinho.SetTotal()

            SomarTotais(True)

        End If

    End Sub

    Private Sub AdicionarItemSelecionado()

        Dim itemCarrinho = GetItemGridSelecionados()

        ' Clicking a button again raises the quantity of an existing sub-item and never creates a
        ' new one.
        If itemCarrinho Is Nothing Then Exit Sub

        itemCarrinho.Quantidade += 1
        itemCarrinho.SetTotal()

        SomarTotais(True)

    End Sub

    Private Sub RemoverItemSelecionado()

        Dim itemCarrinho = GetItemGridSelecionados()

        If itemCarrinho Is Nothing Then
            Exit Sub
        End If

        ' Mirrors RemoverItemPesquisa but acts on the sub-item in the clicked row of the selected
        ' grid.
        If itemCarrinho.Quantidade = 1 Then
            DeliveryItem.SubItens.Remove(itemCarrinho)
            PopularGridSelecionados()
        Else
            itemCarrinho.Quantidade -= 1
            itemCarrinho.SetTotal()

            SomarTotais(True)
        End If

    End Sub

#End Region


#End Region


End Class
