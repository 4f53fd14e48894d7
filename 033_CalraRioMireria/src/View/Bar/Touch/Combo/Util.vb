' Opens the combo assembly dialog for a combo and turns what the user picked into a
' ComboSaidaViewModel. OpenMontarCombo converts the input with ToLancamentoComboViewModel and
' shows frmBarTouchLancamentoCombo modally. It then copies the form's SupressKeyPress into shared
' state and converts either the form's ComboSelecionado or, on cancel, the input.
' OpenMontarComboDadosMocados builds a complete ComboEntradaViewModel in code and runs it through
' that same path; the input has three option groups, one add-on group and a preset observation.
Imports CalraRio.Mireria.View.Bar.Touch.Combo.Enums

Namespace View.Bar.Touch.Combo
Public Class Util

    ''' <summary>
    ''' This value is shared across all callers and overwritten each time the dialog closes, so it
    ''' reflects only the most recent OpenMontarCombo call.
    ''' </summary>
    Public Shared SupressKeyPress As Boolean

    Public Shared Function OpenMontarCombo(comboEntrada As ComboEntradaViewModel) As ComboSaidaViewModel

        Dim lancamentoCombo As LancamentoComboViewModel = comboEntrada.ToLancamentoComboViewModel

        ' The form is disposed when the Using block ends, so SupressKeyPress and ComboSelecionado
        ' are read and converted before the return leaves it.
        Using formMontarCombo = New frmBarTouchLancamentoCombo(lancamentoCombo)

            formMontarCombo.ShowDialog()
            SupressKeyPress = formMontarCombo.SupressKeyPress

            ' Cancel yields the empty result of the input overload. Every other dialog result maps
            ' the form's ComboSelecionado, which also gives an empty result if that is Nothing.
            If formMontarCombo.DialogResult = DialogResult.Cancel Then
                Return comboEntrada.ToComboSaidaViewModel
            End If

            Return formMontarCombo.ComboSelecionado.ToComboSaidaViewModel
        End Using
    End Function

    ''' <summary>
    ''' Builds the product, three option groups, one add-on group and the observations by hand, then
    ''' delegates to OpenMontarCombo.
    ''' </summary>
    Public Shared Function OpenMontarComboDadosMocados() As ComboSaidaViewModel

        Dim produto = New ComboEntradaProdutoViewModel With {
            .Id = 20077,
            .Descricao = "COMBO TOP + (2 HAMB. + BATATA + REFRI)",
            .TemAcompanhamento = True,
            .TipoCombo = TipoCombo.Fixo,
            .TipoFaturamento = TipoFaturamento.ProdutoFinal,
            .PrecoApartirDe = 30
        }

        Dim produtoCombos = New List(Of ComboEntradaProdutoComboViewModel)

        ' The first group allows one to three choices and starts with three items at quantity 1,
        ' matching its QuantidadeSelecionada of 3. If accepted unchanged as a non-pizza group, it
        ' produces three compositions and charges 25 + 30 + 30 = 85 on top of PrecoInicial. As a
        ' pizza group it would charge 30 under MaiorPreco or 85 / 3 = 28.33 as an average.
        Dim produtoCombo = New ComboEntradaProdutoComboViewModel With {
            .Id = 32,
            .ProdutoId = 20077,
            .Descricao = "SABORES",
            .QuantidadeMinima = 1,
            .QuantidadeMaxima = 3,
            .QuantidadeSelecionada = 3
        }

        Dim produtoComboItens = New List(Of ComboEntradaProdutoComboItemViewModel)
        Dim produtoComboItem = New ComboEntradaProdutoComboItemViewModel With {
            .Id = 405,
            .ProdutoComboId = 32,
            .ProdutoDescricao = "CALABRESA",
            .ProdutoId = 20040,
            .PrecoVenda = 25,
            .QuantidadeSelecionada = 1
        }
        produtoComboItens.Add(produtoComboItem)

        produtoComboItem = New ComboEntradaProdutoComboItemViewModel With {
            .Id = 406,
            .ProdutoComboId = 32,
            .ProdutoDescricao = "CHOCOLATE",
            .ProdutoId = 20044,
            .PrecoVenda = 30,
            .QuantidadeSelecionada = 1
        }
        produtoComboItens.Add(produtoComboItem)

        produtoComboItem = New ComboEntradaProdutoComboItemViewModel With {
            .Id = 407,
            .ProdutoComboId = 32,
            .ProdutoDescricao = "DOCE DE LEITE",
            .ProdutoId = 20043,
            .PrecoVenda = 30,
            .QuantidadeSelecionada = 1
        }
        produtoComboItens.Add(produtoComboItem)

        produtoComboItem = New ComboEntradaProdutoComboItemViewModel With {
            .Id = 408,
            .ProdutoComboId = 32,
            .ProdutoDescricao = "DOIS AMORES",
            .ProdutoId = 20042,
            .PrecoVenda = 30
        }
        produtoComboItens.Add(produtoComboItem)

        produtoComboItem = New ComboEntradaProdutoComboItemViewModel With {
            .Id = 409,
            .ProdutoComboId = 32,
            .ProdutoDescricao = "MUSSARELA",
            .ProdutoId = 20039,
            .PrecoVenda = 25,
            .QuantidadeSelecionada = 0
        }
        produtoComboItens.Add(produtoComboItem)

        produtoComboItem = New ComboEntradaProdutoComboItemViewModel With {
            .Id = 410,
            .ProdutoComboId = 32,
            .ProdutoDescricao = "MUSSARELA DE BUFALA",
            .ProdutoId = 20039,
            .PrecoVenda = 25,
            .QuantidadeSelecionada = 0
        }
        produtoComboItens.Add(produtoComboItem)

        produtoComboItem = New ComboEntradaProdutoComboItemViewModel With {
            .Id = 411,
            .ProdutoComboId = 32,
            .ProdutoDescricao = "QUATRO QUEIJOS",
            .ProdutoId = 20041,
            .PrecoVenda = 30
        }
        produtoComboItens.Add(produtoComboItem)

        produtoCombo.ProdutoComboItens = produtoComboItens
        produtoCombos.Add(produtoCombo)


        ' The second and third groups each require exactly one choice, none of their items sets
        ' QuantidadeSelecionada, and every price is 0. Whatever is picked there therefore adds
        ' nothing to precoOpcao.
        produtoCombo = New ComboEntradaProdutoComboViewModel With {
            .Id = 28,
            .ProdutoId = 20075,
            .Descricao = "BORDA",
            .QuantidadeMinima = 1,
            .QuantidadeMaxima = 1
        }

        produtoComboItens = New List(Of ComboEntradaProdutoComboItemViewModel)
        produtoComboItem = New ComboEntradaProdutoComboItemViewModel With {
            .Id = 20,
            .ProdutoComboId = 28,
            .ProdutoDescricao = "PARMESAO",
            .ProdutoId = 20068,
            .PrecoVenda = 0
        }
        produtoComboItens.Add(produtoComboItem)

        produtoComboItem = New ComboEntradaProdutoComboItemViewModel With {
            .Id = 21,
            .ProdutoComboId = 28,
            .ProdutoDescricao = "TRES QUEIJOS",
            .ProdutoId = 20067,
            .PrecoVenda = 0
        }
        produtoComboItens.Add(produtoComboItem)

        produtoComboItem = New ComboEntradaProdutoComboItemViewModel With {
            .Id = 20,
            .ProdutoComboId = 28,
            .ProdutoDescricao = "ITALIANO",
            .ProdutoId = 20066,
            .PrecoVenda = 0
        }
        produtoComboItens.Add(produtoComboItem)

        produtoCombo.ProdutoComboItens = produtoComboItens
        produtoCombos.Add(produtoCombo)

        produtoCombo = New ComboEntradaProdutoComboViewModel With {
            .Id = 29,
            .ProdutoId = 30075,
            .Descricao = "VEGETAIS",
            .QuantidadeMinima = 1,
            .QuantidadeMaxima = 1
        }

        produtoComboItens = New List(Of ComboEntradaProdutoComboItemViewModel)
        produtoComboItem = New ComboEntradaProdutoComboItemViewModel With {
            .Id = 20,
            .ProdutoComboId = 29,
            .ProdutoDescricao = "ALFACE",
            .ProdutoId = 20068,
            .PrecoVenda = 0
        }
        produtoComboItens.Add(produtoComboItem)

        produtoComboItem = New ComboEntradaProdutoComboItemViewModel With {
            .Id = 21,
            .ProdutoComboId = 29,
            .ProdutoDescricao = "TOMATE",
            .ProdutoId = 20067,
            .PrecoVenda = 0
        }
        produtoComboItens.Add(produtoComboItem)

        produtoComboItem = New ComboEntradaProdutoComboItemViewModel With {
            .Id = 22,
            .ProdutoComboId = 28,
            .ProdutoDescricao = "REPOLHO",
            .ProdutoId = 20066,
            .PrecoVenda = 0
        }
        produtoComboItens.Add(produtoComboItem)

        produtoCombo.ProdutoComboItens = produtoComboItens
        produtoCombos.Add(produtoCombo)

        ' The optional add-on group (minimum 0, maximum 1) has one item preset at quantity 1 and
        ' price 2. Accepted unchanged, it becomes one add-on sale item with price 2 whose
        ' ParentGuid is the main item's GuidItem.
        Dim comboAdicionais = New List(Of ComboEntradaProdutoComboViewModel)
        produtoCombo = New ComboEntradaProdutoComboViewModel With {
            .Id = 37,
            .ProdutoId = 30075,
            .Descricao = "QUEIJOS",
            .QuantidadeMinima = 0,
            .QuantidadeMaxima = 1,
            .QuantidadeSelecionada = 1
        }

        produtoComboItens = New List(Of ComboEntradaProdutoComboItemViewModel)
        produtoComboItem = New ComboEntradaProdutoComboItemViewModel With {
            .Id = 387,
            .ProdutoComboId = 37,
            .ProdutoDescricao = "COALHO",
            .ProdutoId = 30063,
            .PrecoVenda = 2,
            .QuantidadeSelecionada = 1
        }
        produtoComboItens.Add(produtoComboItem)

        produtoComboItem = New ComboEntradaProdutoComboItemViewModel With {
            .Id = 388,
            .ProdutoComboId = 37,
            .ProdutoDescricao = "MANTEIGA",
            .ProdutoId = 30064,
            .PrecoVenda = 2
        }
        produtoComboItens.Add(produtoComboItem)

        produtoCombo.ProdutoComboItens = produtoComboItens
        comboAdicionais.Add(produtoCombo)

        ' Observacoes starts as an empty list, and ObservacoesSelecionadas is set after the
        ' initializer. The selected observation ends up in the main sale item's
        ' VendaItemObservacoes.
        Dim observacoes = New List(Of String)

        Dim comboEntrada = New ComboEntradaViewModel With {
            .Produto = produto,
            .ProdutoCombos = produtoCombos,
            .ComboAdicionais = comboAdicionais,
            .Observacoes = observacoes
        }
        comboEntrada.ObservacoesSelecionadas = "BEM PASSADO"
        ' PrecoInicial, Ordem, TituloPrincipal, Exibir_ApartirDe and HabilitarObservacoes are
        ' never assigned here, so they keep the view models' defaults.
        Dim comboSaida = OpenMontarCombo(comboEntrada)

        Return comboSaida
    End Function

End Class
End Namespace
