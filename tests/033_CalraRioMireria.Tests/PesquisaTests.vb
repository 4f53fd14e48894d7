Imports Mireria.Configuracao
Imports Mireria.Configuracao.Modelos.Tipos
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria
Imports CalraRio.Mireria.Util
Imports CalraRio.Mireria.Utils.Promocao

''' <summary>
''' The product search (F5, and from the sale to launch the item) on products of a store of its
''' own, and the sale's promotions: quantity promotions and combos (PromocaoUtils).
''' </summary>
Partial Public Class InicioTests

    ''' <summary>A product of unique name sold in a store of its own, seated with the logged user in it.</summary>
    Private Shared Function SentarMercadoria(precos As Decimal()) As Mercadoria
        Dim conexao = StringConexaoFactory.GetDefaultStringConnectionLocal
        Dim configuracoes As New ControleConfiguracaoGeral(conexao)
        If configuracoes.BuscarTodos().Count = 0 Then configuracoes.Inserir(New ConfiguracaoGeral)
        Dim loja As New Empresa With {.Nome = "LOJA " & Guid.NewGuid().ToString("N").Substring(0, 8), .CNPJ = "11222333000181"}
        loja.ID = New ControleEmpresa(conexao).Inserir(loja)
        Dim mercadoria As New Mercadoria With {.Descricao = "PESQ " & Guid.NewGuid().ToString("N").Substring(0, 10),
            .PrecoVenda = precos(0), .PrecoA = precos(1), .PrecoB = precos(2), .PrecoC = precos(3)}
        mercadoria.ID = New ControleMercadoria(conexao).Inserir(mercadoria)
        Call New ControleMercadoriaLoja(conexao).Inserir(New MercadoriaLoja With {.MercadoriaCodigo = mercadoria.ID, .Loja = loja.Nome, .Estoque = 3})
        Sessao.VendedorLogado = New Vendedor With {.Nome = "CAIXA", .Loja = loja.Nome}
        MireriaConfig.Modulos_PesquisaNaGrade = False
        MireriaConfig.Vendas_TeladePesquisaEstatica = False
        MireriaConfig.Vendas_PesquisaAutoCompletar = True
        MireriaConfig.Vendas_FormaPesquisa = FormaPesquisa.CONTEM
        MireriaConfig.Vendas_TipoCodigo = TipoCodigo.Numerico
        MireriaConfig.Vendas_FocoInicialPesquisa = FocoInicial.Descricao
        Return mercadoria
    End Function

    <Fact>
    Public Sub PesquisaAchaPorCodigoEPorNomeELancaNaVenda()
        Dim mercadoria = SentarMercadoria({12.5D, 0D, 0D, 0D})
        Dim codigo As String = Nothing
        Assert.Empty(Avisos(Sub()
                                Using frm As New frmPesquisa
                                    frm.Show()
                                    Application.DoEvents()
                                    frm.txtFCodigo.Text = CStr(mercadoria.ID)
                                    Assert.Equal(mercadoria.Descricao, CStr(frm.dgvMercadorias.Rows.Cast(Of DataGridViewRow).Single().Cells("DescricaoMercadoria").Value))
                                    frm.txtFCodigo.Text = String.Empty
                                    frm.txtFDescricao.Text = mercadoria.Descricao.Substring(2)
                                    Assert.Equal(mercadoria.ID, CInt(frm.dgvMercadorias.Rows.Cast(Of DataGridViewRow).Single().Cells("IDMercadoria").Value))
                                End Using

                                ' From the sale: the typed text comes in as the search and Enter on the grid hands the code back.
                                Using frm As New frmPesquisa
                                    frm.LancarItemNaVenda = True
                                    frm.SetPesquisaInicial(New frmPesquisa.PesquisaInicial With {.Tipo = frmPesquisa.TipoPesquisa.DESCRICAO, .ValorPesquisado = mercadoria.Descricao})
                                    frm.Show()
                                    Application.DoEvents()
                                    Assert.Equal(1, frm.dgvMercadorias.RowCount)
                                    GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.dgvMercadorias, {New KeyEventArgs(Keys.Enter)})
                                    Assert.Equal(DialogResult.OK, frm.DialogResult)
                                    codigo = frm.Codigo
                                End Using
                            End Sub))
        Assert.Equal(CStr(mercadoria.ID), codigo)
    End Sub

    <Fact>
    Public Sub PesquisaMostraOPrecoDaTabelaEscolhida()
        Dim mercadoria = SentarMercadoria({10D, 9D, 8D, 7D})
        For Each caso In {Tuple.Create("PADRAO", 10.0, "PrecoVendaMercadoria"), Tuple.Create("A", 9.0, "VendaA"),
                          Tuple.Create(Preco.PrecoB.ToString(), 8.0, "VendaB"), Tuple.Create("C", 7.0, "VendaC")}
            Assert.Empty(Avisos(Sub()
                                    Using frm As New frmPesquisa(caso.Item1)
                                        frm.Show()
                                        Application.DoEvents()
                                        frm.txtFCodigo.Text = CStr(mercadoria.ID)
                                        Assert.Equal(Formatacao.Formatar(caso.Item2, 2), frm.txtPreco.Text)
                                        Assert.True(frm.dgvMercadorias.Columns(caso.Item3).Visible)
                                    End Using
                                End Sub))
        Next
    End Sub

    Private Shared Function ItemDaVenda(codigo As Integer, quantidade As Decimal, preco As Decimal, mercadoria As Mercadoria) As PedidoItem
        Return New PedidoItem With {.MercadoriaID = codigo, .Quantidade = quantidade, .Preco = preco, .PrecoBruto = preco, .Mercadoria = mercadoria}
    End Function

    <Fact>
    Public Sub PromocaoDeQuantidadeDescontaCadaTipoPelaSuaRegra()
        Dim leve = New Mercadoria With {.PromocaoQuantidadeTipo = "LEVE MAIS PAGUE MENOS", .QuantidadeMultiplos = 3, .PromocaoQuantidadeBonificada = 1, .PromocaoQuantidadePreco = 10D}
        Dim aPartir = New Mercadoria With {.PromocaoQuantidadeTipo = "A PARTIR DE", .QuantidadeMultiplos = 3, .PromocaoQuantidadePreco = 8D}
        Dim multiplos = New Mercadoria With {.PromocaoQuantidadeTipo = "MULTIPLOS DE", .QuantidadeMultiplos = 2, .PromocaoQuantidadePreco = 8D}
        Dim cancelado = ItemDaVenda(2, 5, 10D, aPartir)
        cancelado.Cancelado = True
        ' Take 3 pay 2 over two lines (4 units: one free), from 3 on at 8 (2 units plus a cancelled
        ' line: none), multiples of 2 at 8 (3 units: 2 of them).
        Dim itens As New List(Of PedidoItem) From {ItemDaVenda(1, 2, 10D, leve), ItemDaVenda(1, 2, 10D, leve),
            ItemDaVenda(2, 2, 10D, aPartir), cancelado, ItemDaVenda(3, 3, 10D, multiplos)}

        Assert.Equal(14D, PromocaoUtils.PromocaoQuantidade(itens))
        Assert.Equal({10D, 0D, 0D, 0D, 4D}, itens.Select(Function(i) i.DescontoPromocaoValor).ToArray())
        Assert.Equal("LEVE MAIS PAGUE MENOS", itens(0).TipoPromocao)
        Assert.Equal("LEVE 3 PAGUE 2", PromocaoUtils.GetDescricaoPromocaoTipo(leve))

        ' A third unit reaches the "from 3" price: every unit at 8.
        itens.Add(ItemDaVenda(2, 1, 10D, aPartir))
        Assert.Equal(20D, PromocaoUtils.PromocaoQuantidade(itens))
        Assert.Equal(4D, itens(2).DescontoPromocaoValor)
    End Sub

    <Fact>
    Public Sub ComboDaPromocaoAtivaRespeitaOLimitePorPedido()
        Dim promocoes As New ControleMercadoriaPromocao(StringConexaoFactory.GetDefaultStringConnectionLocal)
        Dim codigo = New Random().Next(900000000, 999999999)
        ' 2 units for 15 (instead of 20), at most once per order; 3 units with 20% off; an inactive one; an ended one.
        promocoes.Inserir(New MercadoriaPromocao With {.MercadoriaID = codigo, .IDPromocao = codigo, .PromocaoCombo = True, .Ativa = True,
            .TipoPromocao = "PRECIO_FIJO", .QuantidadeCriterio = 2, .PrecoFixo = 15D, .LimitePromocoesPorPedido = 1, .PromocaoDataFim = Date.Today})
        promocoes.Inserir(New MercadoriaPromocao With {.MercadoriaID = codigo + 1, .IDPromocao = codigo + 1, .PromocaoCombo = True, .Ativa = True,
            .TipoPromocao = "DESCUENTO_VARIABLE", .QuantidadeCriterio = 3, .DescontoValor = 20D})
        promocoes.Inserir(New MercadoriaPromocao With {.MercadoriaID = codigo + 2, .IDPromocao = codigo + 2, .PromocaoCombo = True, .Ativa = False,
            .TipoPromocao = "PRECIO_FIJO", .QuantidadeCriterio = 1, .PrecoFixo = 1D})
        promocoes.Inserir(New MercadoriaPromocao With {.MercadoriaID = codigo + 3, .IDPromocao = codigo + 3, .PromocaoCombo = True, .Ativa = True,
            .TipoPromocao = "PRECIO_FIJO", .QuantidadeCriterio = 1, .PrecoFixo = 1D, .PromocaoDataFim = Date.Today.AddDays(-1)})
        Try
            PromocaoUtils.InvalideListaPromocoesAtivas()
            Dim itens As New List(Of PedidoItem) From {ItemDaVenda(codigo, 5, 10D, New Mercadoria), ItemDaVenda(codigo + 1, 4, 5D, New Mercadoria),
                ItemDaVenda(codigo + 2, 1, 10D, New Mercadoria), ItemDaVenda(codigo + 3, 1, 10D, New Mercadoria)}

            ' One kit of 2 saves 5 (the limit keeps the second out); 3 units of 5 at 20% off save 3.
            Assert.Equal(8D, PromocaoUtils.AplicarPromocaoCombo(itens))
            Assert.Equal({5D, 3D, 0D, 0D}, itens.Select(Function(i) i.DescontoPromocaoValor).ToArray())
            Assert.True(itens(0).TemPromocao)
        Finally
            promocoes.Deletar($"IDPromocao BETWEEN {codigo} AND {codigo + 3}")
            PromocaoUtils.InvalideListaPromocoesAtivas()
        End Try
    End Sub

    <Fact>
    Public Sub PesquisaSemLinhasIgnoraEnterNaGrade()
        SentarMercadoria({12.5D, 0D, 0D, 0D})
        Assert.Empty(Avisos(Sub()
                                Using frm As New frmPesquisa
                                    frm.LancarItemNaVenda = True
                                    frm.Show()
                                    Application.DoEvents()
                                    frm.txtFDescricao.Text = "NADA " & Guid.NewGuid().ToString("N")
                                    Assert.Equal(0, frm.dgvMercadorias.RowCount)
                                    GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.dgvMercadorias, {New KeyEventArgs(Keys.Enter)})
                                    Assert.NotEqual(DialogResult.OK, frm.DialogResult)
                                End Using
                            End Sub))
    End Sub

End Class
