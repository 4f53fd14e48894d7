' Converts combo data between three shapes: the ComboEntradaViewModel that callers supply, the
' LancamentoComboViewModel that the combo assembly screen edits, and the ComboSaidaViewModel of
' sale items returned afterwards. On the way in, ToLancamentoComboViewModel copies the product
' fields. It also turns each ProdutoCombos and ComboAdicionais group, sorted by Ordem, into an
' option group with its items. On the way out, ToComboSaidaViewModel builds one main sale item
' whose price and per-unit compositions come from the option groups. It then adds one sale item
' per selected add-on, each pointing back to the main item through its GUID.
Namespace View.Bar.Touch.Combo
Module Extensions
    <Runtime.CompilerServices.Extension>
    Public Function ToLancamentoComboViewModel(comboEntrada As ComboEntradaViewModel) As LancamentoComboViewModel

        ' Each of the three guards returns an empty model rather than Nothing. The ProdutoCombos
        ' check also protects GetOpcoesEntrada, which enumerates that list without checking it.
        If IsNothing(comboEntrada) Then
            Return New LancamentoComboViewModel
        End If

        If IsNothing(comboEntrada.Produto) Then
            Return New LancamentoComboViewModel
        End If

        If IsNothing(comboEntrada.ProdutoCombos) Then
            Return New LancamentoComboViewModel
        End If

        ' Adicionais is Nothing whenever ComboAdicionais is Nothing, while Opcoes is always a
        ' list. PrecoInicial later becomes the base that GetOpcoesSaida adds the option total to.
        Dim combo = New LancamentoComboViewModel With {
            .Id = comboEntrada.Produto.Id,
            .PrecoApartirDe = comboEntrada.Produto.PrecoApartirDe,
            .Descricao = comboEntrada.Produto.Descricao,
            .TemAcompanhamento = comboEntrada.Produto.TemAcompanhamento,
            .TipoCombo = comboEntrada.Produto.TipoCombo,
            .TipoFaturamento = comboEntrada.Produto.TipoFaturamento,
            .Adicionais = comboEntrada.GetAdicionaisEntrada,
            .Opcoes = comboEntrada.GetOpcoesEntrada,
            .Observacoes = comboEntrada.Observacoes,
            .ObservacoesSelecionadas = comboEntrada.ObservacoesSelecionadas,
            .TituloPrincipal = comboEntrada.TituloPrincipal,
            .Exibir_ApartirDe = comboEntrada.Exibir_ApartirDe,
            .HabilitarObservacoes = comboEntrada.HabilitarObservacoes,
            .PrecoInicial = CDbl(comboEntrada.PrecoInicial)
        }

        Return combo
    End Function

    ''' <summary>
    ''' Whether or not the input is Nothing, this overload returns a new ComboSaidaViewModel with
    ''' nothing assigned; OpenMontarCombo uses it for a cancelled dialog.
    ''' </summary>
    <Runtime.CompilerServices.Extension>
    Public Function ToComboSaidaViewModel(comboEntrada As ComboEntradaViewModel) As ComboSaidaViewModel

        If IsNothing(comboEntrada) Then
            Return New ComboSaidaViewModel
        End If


        Return New ComboSaidaViewModel
    End Function

    <Runtime.CompilerServices.Extension>
    Public Function ToComboSaidaViewModel(lancamentoCombo As LancamentoComboViewModel) As ComboSaidaViewModel

        If IsNothing(lancamentoCombo) Then
            Return New ComboSaidaViewModel
        End If

        ' The main item goes into the list first, then the add-ons in group and item order, each
        ' carrying the main item's GuidItem as its ParentGuid.
        Dim vendaItens = New List(Of ComboSaidaVendaItemViewModel)

        Dim comboSaidaOpcoes = GetOpcoesSaida(lancamentoCombo)
        vendaItens.Add(comboSaidaOpcoes)

        Dim comboSaidaAdicionais = GetAdicionaisSaida(lancamentoCombo, comboSaidaOpcoes.GuidItem)
        vendaItens.AddRange(comboSaidaAdicionais)

        Return New ComboSaidaViewModel With {
            .VendaItens = vendaItens
        }
    End Function

    ''' <summary>
    ''' Each selected add-on item becomes its own sale item with a fresh GUID, linked to the main item
    ''' through ParentGuid. A missing Adicionais list yields no add-on items.
    ''' </summary>
    Private Function GetAdicionaisSaida(lancamentoCombo As LancamentoComboViewModel, guidItem As String) As IEnumerable(Of ComboSaidaVendaItemViewModel)
        Dim vendaItens = New List(Of ComboSaidaVendaItemViewModel)

        If IsNothing(lancamentoCombo.Adicionais) Then
            Return vendaItens
        End If

        For Each opcao As LancamentoComboOpcaoViewModel In lancamentoCombo.Adicionais
            For Each item In opcao.Itens
                ' Skipping quantities of zero or less means only chosen add-ons become sale items;
                ' their prices are not folded into the main item.
                If item.Quantidade <= 0 Then
                    Continue For
                End If
                Dim novoGuid As String = Guid.NewGuid.ToString()

                Dim comboSaidaVendaItem As New ComboSaidaVendaItemViewModel With {
                        .GuidItem = novoGuid,
                        .ParentGuid = guidItem,
                        .Descricao = item.Descricao,
                        .Preco = item.Preco,
                        .Adicional = True,
                        .ProdutoId = item.Id,
                        .Quantidade = item.Quantidade,
                        .TemAcompanhamento = lancamentoCombo.TemAcompanhamento,
                        .TipoFaturamento = lancamentoCombo.TipoFaturamento
                    }

                vendaItens.Add(comboSaidaVendaItem)
            Next
        Next

        Return vendaItens
    End Function

    ''' <summary>
    ''' Each selected unit of each option item becomes a composition with Quantidade 1. Meanwhile
    ''' precoOpcao accumulates the charged price: item price times quantity, or one value per pizza
    ''' group. Opcoes must not be Nothing; ToLancamentoComboViewModel guarantees this through
    ''' GetOpcoesEntrada.
    ''' </summary>
    Private Function GetOpcoesSaida(lancamentoCombo As LancamentoComboViewModel) As ComboSaidaVendaItemViewModel
        Dim comboSaidaVendaItemObservacao = New List(Of ComboSaidaVendaItemObservacaoViewModel)
        Dim guidItem As String = Guid.NewGuid.ToString()
        Dim itemComposicoes = New List(Of ComboSaidaVendaItemComposicaoViewModel)
        Dim comboSaidaVendaItem = New ComboSaidaVendaItemViewModel With {
            .GuidItem = guidItem,
            .Descricao = lancamentoCombo.Descricao,
            .Adicional = False,
            .ParentGuid = "",
            .ProdutoId = lancamentoCombo.Id,
            .Quantidade = lancamentoCombo.Quantidade,
            .TemAcompanhamento = lancamentoCombo.TemAcompanhamento,
            .TipoFaturamento = lancamentoCombo.TipoFaturamento,
            .VendaItemObservacoes = lancamentoCombo.ObservacoesSelecionadas
        }


        Dim precoOpcao As Double = 0
        For Each lancamentoComboOpcao As LancamentoComboOpcaoViewModel In lancamentoCombo.Opcoes
            'Quando é pizza pega o preço do item mais caro
            Dim precoPizzaMaiorPreco As Double = 0
            ' Both pizza values only consider items with Quantidade above zero. With none selected
            ' they stay 0, which also keeps Max away from an empty sequence.
            If lancamentoComboOpcao.Itens.Where(Function(e) e.Quantidade > 0).Count > 0 Then
                precoPizzaMaiorPreco = lancamentoComboOpcao.Itens.Where(Function(e) e.Quantidade > 0).Max(Function(x) x.Preco)
            End If

            'Quando é pizza pega o preço médio do item que foi selecionado
            Dim precoPizzaMediaDePreco As Double = 0
            If lancamentoComboOpcao.Itens.Where(Function(e) e.Quantidade > 0).Count > 0 Then
                ' The average divides the total of price times quantity by the group's
                ' QuantidadeSelecionada, not by the count of marked items, and rounds to two
                ' decimals through a formatted string. Example: prices 25, 30 and 30 at one unit
                ' each with QuantidadeSelecionada 3 give 85 / 3 = 28.33.
                precoPizzaMediaDePreco = Double.Parse((lancamentoComboOpcao.Itens.Sum(Function(x) x.Preco * x.Quantidade) / lancamentoComboOpcao.QuantidadeSelecionada).ToString("N2"))
            End If

            Dim quantidadeItensMarcados As Integer = 0
            quantidadeItensMarcados = lancamentoComboOpcao.Itens.Sum(Function(x) x.Quantidade)

            ' A pizza group contributes a single value: the largest selected price under
            ' MaiorPreco (30 in the example above), otherwise the average. Any
            ' RestauranteTipoCalculo other than MaiorPreco falls to the average.
            If lancamentoComboOpcao.RestaurantePizza Then
                If lancamentoComboOpcao.RestauranteTipoCalculo = Enums.TipoCalculoPizza.MaiorPreco Then
                    precoOpcao += precoPizzaMaiorPreco
                Else
                    precoOpcao += precoPizzaMediaDePreco
                End If
            End If

            For Each item As LancamentoComboOpcaoItemViewModel In lancamentoComboOpcao.Itens
                ' An item with Quantidade 2 yields two compositions at the full unit price, and
                ' Quantidade 0 yields none.
                For quantidade As Integer = 1 To item.Quantidade
                    Dim preco As Double = item.Preco

                    Dim itemComposicao = New ComboSaidaVendaItemComposicaoViewModel With {
                        .ParentGuid = guidItem,
                        .Descricao = item.Descricao,
                        .Preco = preco,
                        .ProdutoId = item.Id,
                        .Quantidade = 1,
                        .ComboItemId = item.ComboItemId
                    }

                    itemComposicoes.Add(itemComposicao)
                Next
                ' Non-pizza groups add each item's price times quantity, so their compositions
                ' match their share of precoOpcao exactly.
                If Not lancamentoComboOpcao.RestaurantePizza Then
                    precoOpcao += item.Preco * item.Quantidade
                End If

            Next
        Next

        Dim valorComposicoes As Double = itemComposicoes.Sum(Function(v) v.Preco * v.Quantidade)

        ' A positive gap between the charged option price and the compositions is rounded to two
        ' decimals and added to the last composition, so that the compositions sum to precoOpcao.
        ' A negative gap is left alone. For example, in a MaiorPreco pizza group 25 + 30 + 30 = 85
        ' against 30 charged, so there the compositions sum to more than the charge.
        Dim diferenca As Double = precoOpcao - valorComposicoes
        If itemComposicoes.Count > 0 Then
            If diferenca > 0 Then
                With itemComposicoes.LastOrDefault
                    .Preco += Double.Parse(diferenca.ToString("N2"))
                End With
            End If
        End If


        comboSaidaVendaItem.GuidItem = guidItem
        ' The main price is the option total plus PrecoInicial; add-on prices travel separately on
        ' their own sale items.
        comboSaidaVendaItem.Preco = precoOpcao + lancamentoCombo.PrecoInicial
        comboSaidaVendaItem.VendaItemComposicoes = itemComposicoes

        Return comboSaidaVendaItem
    End Function

    <Runtime.CompilerServices.Extension>
    Private Function GetOpcoesEntrada(comboEntrada As ComboEntradaViewModel) As List(Of LancamentoComboOpcaoViewModel)
        Dim opcoes = New List(Of LancamentoComboOpcaoViewModel)

        ' Sorting by Ordem fixes the order of the option groups and therefore of the compositions
        ' built later. A group without ProdutoComboItens gets an empty Itens list, so
        ' GetOpcoesSaida can enumerate it. Each item's QuantidadeSelecionada becomes its starting
        ' Quantidade.
        For Each produtoCombo In comboEntrada.ProdutoCombos.OrderBy(Function(pc) pc.Ordem)
            Dim combo = New LancamentoComboOpcaoViewModel With {
               .Descricao = produtoCombo.Descricao,
               .Id = produtoCombo.Id,
               .QuantidadeMaximaItens = produtoCombo.QuantidadeMaxima,
               .QuantidadeMinimaItens = produtoCombo.QuantidadeMinima,
               .QuantidadeSelecionada = produtoCombo.QuantidadeSelecionada,
               .RestaurantePizza = produtoCombo.RestaurantePizza,
               .RestauranteTipoCalculo = produtoCombo.RestauranteTipoCalculo
            }

            Dim itens = New List(Of LancamentoComboOpcaoItemViewModel)
            If Not IsNothing(produtoCombo.ProdutoComboItens) Then
                For Each produtoComboItem In produtoCombo.ProdutoComboItens
                    Dim item = New LancamentoComboOpcaoItemViewModel With {
                      .Descricao = produtoComboItem.ProdutoDescricao,
                      .Id = produtoComboItem.Id,
                      .Preco = produtoComboItem.PrecoVenda,
                      .Quantidade = produtoComboItem.QuantidadeSelecionada,
                      .ComboItemId = produtoComboItem.ComboItemId
                   }
                    itens.Add(item)
                Next
            End If

            combo.Itens = New List(Of LancamentoComboOpcaoItemViewModel)
            combo.Itens = itens

            opcoes.Add(combo)
        Next

        Return opcoes
    End Function

    <Runtime.CompilerServices.Extension>
    Private Function GetAdicionaisEntrada(comboEntrada As ComboEntradaViewModel) As List(Of LancamentoComboOpcaoViewModel)
        ' Returning Nothing rather than an empty list is matched by GetAdicionaisSaida, which
        ' treats Nothing as no add-ons. Otherwise the mapping mirrors GetOpcoesEntrada, including
        ' the sort by Ordem and the preset quantities.
        If IsNothing(comboEntrada.ComboAdicionais) Then
            Return Nothing
        End If

        Dim opcoes = New List(Of LancamentoComboOpcaoViewModel)

        For Each produtoCombo In comboEntrada.ComboAdicionais.OrderBy(Function(ca) ca.Ordem)
            Dim combo = New LancamentoComboOpcaoViewModel With {
               .Descricao = produtoCombo.Descricao,
               .Id = produtoCombo.Id,
               .QuantidadeMaximaItens = produtoCombo.QuantidadeMaxima,
               .QuantidadeMinimaItens = produtoCombo.QuantidadeMinima,
               .QuantidadeSelecionada = produtoCombo.QuantidadeSelecionada,
               .RestaurantePizza = produtoCombo.RestaurantePizza,
               .RestauranteTipoCalculo = produtoCombo.RestauranteTipoCalculo
            }

            Dim itens = New List(Of LancamentoComboOpcaoItemViewModel)
            If Not IsNothing(produtoCombo.ProdutoComboItens) Then
                For Each produtoComboItem In produtoCombo.ProdutoComboItens
                    Dim item = New LancamentoComboOpcaoItemViewModel With {
                      .Descricao = produtoComboItem.ProdutoDescricao,
                      .Id = produtoComboItem.Id,
                      .Preco = produtoComboItem.PrecoVenda,
                      .Quantidade = produtoComboItem.QuantidadeSelecionada,
                      .ComboItemId = produtoComboItem.ComboItemId
                   }

                    itens.Add(item)
                Next
            End If

            combo.Itens = New List(Of LancamentoComboOpcaoItemViewModel)
            combo.Itens = itens

            opcoes.Add(combo)
        Next

        Return opcoes
    End Function

End Module
End Namespace
