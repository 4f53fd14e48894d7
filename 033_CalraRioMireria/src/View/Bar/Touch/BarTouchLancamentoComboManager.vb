Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria.View.Bar.Touch.Combo

Namespace View.Bar.Touch

    ''' <summary>
    ''' Which grid of the support screen an item belongs to: the order being launched now, or the
    ''' items already on the table.
    ''' </summary>
    Public Enum TipoLancamento
        Atual
        Mesa
    End Enum

    ''' <summary>
    ''' Raised when the combo dialog is closed without a choice; the launch of the item is dropped.
    ''' </summary>
    Public Class ComboCancelationException
        Inherits Exception

        Public Sub New()
            MyBase.New("Lançamento do combo cancelado")
        End Sub
    End Class

    ''' <summary>
    ''' The result of the combo dialog: the main item (price, compositions, notes) and its add-ons.
    ''' </summary>
    Public Class ComboSelecionado
        Public Property ItemPrincipal As PedidoItem
        Public Property ListaAdicionais As New List(Of PedidoItem)
    End Class

    ''' <summary>
    ''' Opens the combo dialog (Combo.Util.OpenMontarCombo) for a launched item, with the product's
    ''' combo groups, and turns its result back into the sale or table items of the screens.
    ''' </summary>
    Public Class BarTouchLancamentoComboManager

        Public Shared ReadOnly Property SupressKeyPress As Boolean
            Get
                Return Combo.Util.SupressKeyPress
            End Get
        End Property

        Public Shared Function SelecionarCombos(item As MesaItem, adicionais As List(Of MesaItem), possuiObservacao As Boolean, cobrarTaxaServico As Boolean) As ComboSelecionado
            Dim pedidoItem As New PedidoItem With {
                .Mercadoria = item.Mercadoria,
                .CodigoMercadoria = item.CodigoMercadoria,
                .Preco = CDec(item.PrecoVendido),
                .Quantidade = CDec(item.QuantidadeVendida),
                .QuantidadeVendida = CDec(item.QuantidadeVendida),
                .ObservacaoItem = item.Observacao,
                .guid_item = item.GUIDItem,
                .ChaveSMobileItem = item.GUIDItem,
                .CobrarTaxaServico = cobrarTaxaServico
            }
            Dim lista As New List(Of PedidoItem)
            If adicionais IsNot Nothing Then lista.AddRange(PedidoItemFromMesaItem(adicionais))
            Return SelecionarCombos(pedidoItem, lista, possuiObservacao, cobrarTaxaServico)
        End Function

        Public Shared Function SelecionarCombos(item As PedidoItem, adicionais As List(Of PedidoItem), possuiObservacao As Boolean, cobrarTaxaServico As Boolean) As ComboSelecionado
            Dim mercadoria As Mercadoria = item.Mercadoria
            Dim combos = ControleFactory(Of MercadoriaCombo).GetLocal.BuscarTodos.Where(Function(c) c.mercadoria_id = mercadoria.ID).ToList
            Dim comboItens = ControleFactory(Of MercadoriaComboItem).GetLocal.BuscarTodos
            Dim mercadorias = ControleFactory(Of Mercadoria).GetLocal

            Dim entrada As New ComboEntradaViewModel With {
                .Produto = New ComboEntradaProdutoViewModel With {
                    .Id = mercadoria.ID,
                    .Descricao = mercadoria.Descricao,
                    .TemAcompanhamento = mercadoria.TemAcompanhamento,
                    .PrecoApartirDe = CDbl(mercadoria.PrecoVenda)},
                .ProdutoCombos = New List(Of ComboEntradaProdutoComboViewModel),
                .ComboAdicionais = New List(Of ComboEntradaProdutoComboViewModel),
                .Observacoes = New List(Of String),
                .ObservacoesSelecionadas = item.ObservacaoItem,
                .HabilitarObservacoes = possuiObservacao,
                .PrecoInicial = If(combos.Any(Function(c) c.restaurante_pizza), 0D, mercadoria.PrecoVenda),
                .TituloPrincipal = mercadoria.Descricao
            }
            For Each grupoCombo In combos
                Dim grupo As New ComboEntradaProdutoComboViewModel With {
                    .Id = grupoCombo.ID, .ProdutoId = grupoCombo.mercadoria_id, .Descricao = grupoCombo.descricao,
                    .QuantidadeMinima = CDbl(grupoCombo.quantidade_minima), .QuantidadeMaxima = CDbl(grupoCombo.quantidade_maxima),
                    .Ordem = grupoCombo.ordem, .RestaurantePizza = grupoCombo.restaurante_pizza,
                    .RestauranteTipoCalculo = CType(grupoCombo.restaurante_tipocalculo, Combo.Enums.TipoCalculoPizza),
                    .ProdutoComboItens = New List(Of ComboEntradaProdutoComboItemViewModel)}
                For Each comboItem In comboItens.Where(Function(i) i.mercadoria_combo_id = grupoCombo.ID)
                    Dim produto = mercadorias.BuscarById(comboItem.mercadoria_id)
                    ' The dialog hands the item's Id on as the sale item's product, so it carries the product.
                    grupo.ProdutoComboItens.Add(New ComboEntradaProdutoComboItemViewModel With {
                        .Id = comboItem.mercadoria_id, .ProdutoComboId = grupoCombo.ID, .ComboItemId = comboItem.ID,
                        .ProdutoId = comboItem.mercadoria_id, .PrecoVenda = CDbl(comboItem.preco_venda),
                        .ProdutoDescricao = If(produto Is Nothing, comboItem.codigo_pdv, produto.Descricao)})
                Next
                entrada.ProdutoCombos.Add(grupo)
            Next

            Dim saida = Combo.Util.OpenMontarCombo(entrada)
            If saida Is Nothing OrElse saida.VendaItens Is Nothing OrElse saida.VendaItens.Count = 0 Then
                Throw New ComboCancelationException()
            End If

            Dim principal = saida.VendaItens.First
            Dim resultado As New ComboSelecionado
            item.Preco = CDec(principal.Preco)
            item.guid_item = principal.GuidItem
            item.ChaveSMobileItem = principal.GuidItem
            item.tipo_faturamento = principal.TipoFaturamento
            If Not String.IsNullOrEmpty(principal.VendaItemObservacoes) Then item.ObservacaoItem = principal.VendaItemObservacoes
            item.Acompanhamentos = New List(Of MesaItemAcomp)
            If principal.VendaItemComposicoes IsNot Nothing Then
                For Each composicao In principal.VendaItemComposicoes
                    item.Acompanhamentos.Add(New MesaItemAcomp With {
                        .CodigoMercadoria = composicao.ProdutoId, .Descricao = composicao.Descricao,
                        .Preco = CDec(composicao.Preco), .Quantidade = composicao.Quantidade, .GUIDItem = principal.GuidItem})
                Next
            End If
            resultado.ItemPrincipal = item

            For Each venda In saida.VendaItens.Skip(1)
                Dim produto = mercadorias.BuscarById(venda.ProdutoId)
                resultado.ListaAdicionais.Add(New PedidoItem With {
                    .Mercadoria = produto, .CodigoMercadoria = venda.ProdutoId, .DescricaoItem = venda.Descricao,
                    .Preco = CDec(venda.Preco), .PrecoBruto = CDec(venda.Preco),
                    .Quantidade = CDec(venda.Quantidade), .QuantidadeVendida = CDec(venda.Quantidade),
                    .guid_item = venda.GuidItem, .ChaveSMobileItem = venda.GuidItem, .parent_guid = venda.ParentGuid,
                    .AdicionalMesaItemGUID = venda.ParentGuid, .tipo_faturamento = venda.TipoFaturamento})
            Next
            item.Adicionais = PedidoItemToMesaItem(resultado.ListaAdicionais)
            Return resultado
        End Function

        ''' <summary>
        ''' The add-ons as table items: product, quantity, price and the GUIDs that tie them to the main item.
        ''' </summary>
        Public Shared Function PedidoItemToMesaItem(itens As List(Of PedidoItem)) As List(Of MesaItem)
            Return itens.Select(Function(p) New MesaItem With {
                .CodigoMercadoria = p.CodigoMercadoria, .Descricao = p.DescricaoItem, .Mercadoria = p.Mercadoria,
                .PrecoVendido = CDbl(p.Preco), .QuantidadeVendida = CDbl(p.Quantidade),
                .GUIDItem = p.guid_item, .AdicionalMesaItemGUID = p.AdicionalMesaItemGUID,
                .tipo_faturamento = p.tipo_faturamento}).ToList
        End Function

        Private Shared Function PedidoItemFromMesaItem(itens As List(Of MesaItem)) As List(Of PedidoItem)
            Return itens.Select(Function(m) New PedidoItem With {
                .CodigoMercadoria = m.CodigoMercadoria, .DescricaoItem = m.Descricao, .Mercadoria = m.Mercadoria,
                .Preco = CDec(m.PrecoVendido), .Quantidade = CDec(m.QuantidadeVendida),
                .guid_item = m.GUIDItem, .AdicionalMesaItemGUID = m.AdicionalMesaItemGUID}).ToList
        End Function

    End Class

End Namespace
