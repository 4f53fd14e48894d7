Imports System.Reflection
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.Configuracao.Modelos.Tipos
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria
Imports CalraRio.Mireria.View.Bar.Touch.Combo

''' <summary>
''' The touch launch (frmBarTouchLancamento) as the tables' support screen: products chosen by group
''' and page on its keys, finished onto a table; a combo chosen in the combo dialog, there and on the
''' keyboard support screen (frmBarLancamento).
''' </summary>
Partial Public Class InicioTests

    ''' <summary>The touch screen's settings, and a product of the group (sold by ID) at the price.</summary>
    Private Shared Function SentarMercadoriaTouch(grupo As String, descricao As String, preco As Decimal, Optional combo As Boolean = False) As Mercadoria
        MireriaConfig.Vendas_TipoPesquisa = TipoPesquisa.Codigo
        MireriaConfig.BAR_HabilitarObservacao = False
        MireriaConfig.BAR_BloquearEstoque = False
        MireriaConfig.Bar_FiltrarMesaGarcon = False
        MireriaConfig.Modulos_HabilitarBar10PorCento = False
        Dim mercadoria As New Mercadoria With {.Descricao = descricao, .Grupo = grupo, .PrecoVenda = preco, .Unidade = "UN", .AliquotaCodigo = "F",
            .Referencia = "", .CodigoBarra = "", .NaoControlarEstoque = True, .TemAcompanhamento = combo}
        mercadoria.ID = New ControleMercadoria(StringConexaoFactory.GetDefaultStringConnectionLocal).Inserir(mercadoria)
        Return mercadoria
    End Function

    ''' <summary>The support screen on a free table of its own, shown.</summary>
    Private Shared Function AbrirTouch(ByRef mesa As Integer) As frmBarTouchLancamento
        mesa = 700000 + New Random().Next(100000)
        Dim frm As New frmBarTouchLancamento(frmBarTouchLancamento.TipoTelaLancamento.APOIO, mesa, 0, 2)
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    Private Shared Function ItensDaMesa(mesa As Integer) As List(Of MesaItem)
        Return New ControleMesaItem(StringConexaoFactory.GetDefaultStringConnectionMesas).BuscarByField(NameOf(MesaItem.IDMesa), mesa)
    End Function

    <Fact>
    Public Sub TouchLancaPorGrupoEPaginaDeProdutosNaMesa()
        PrepararCaixa()
        Dim grupo = "T" & Guid.NewGuid().ToString("N").Substring(0, 9).ToUpper()
        Dim produtos = Enumerable.Range(1, 17).Select(Function(i) SentarMercadoriaTouch(grupo, $"{grupo} {i:00}", If(i = 17, 7.5D, 5D))).ToList()
        Dim mesa As Integer
        Try
            Using frm = AbrirTouch(mesa)
                Dim chaves = {frm.BotaoGrupoMercadoria1, frm.BotaoGrupoMercadoria2, frm.BotaoGrupoMercadoria3, frm.BotaoGrupoMercadoria4,
                              frm.BotaoGrupoMercadoria5, frm.BotaoGrupoMercadoria6, frm.BotaoGrupoMercadoria7, frm.BotaoGrupoMercadoria8}
                For pagina = 1 To 50
                    If chaves.Any(Function(c) c.Ativar AndAlso c.Grupo = grupo) Then Exit For
                    Clicar(frm.btnPaginacaoGrupoProxima)
                Next
                Clicar(chaves.Single(Function(c) c.Grupo = grupo))
                Assert.Equal(produtos(0).ID, frm.BotaoGrupoMercadoria9.Mercadoria.ID)
                Assert.True(frm.BotaoGrupoMercadoria24.Ativar)

                ' The second page holds the 17th product alone.
                Clicar(frm.btnPaginacaoMercadoriaProxima)
                Assert.Equal(produtos(16).ID, frm.BotaoGrupoMercadoria9.Mercadoria.ID)
                Assert.False(frm.BotaoGrupoMercadoria10.Ativar)
                Clicar(frm.BotaoGrupoMercadoria9)
                Clicar(frm.BotaoGrupoMercadoria9)
                Clicar(frm.btnPaginacaoMercadoriaAnterior)
                Clicar(frm.BotaoGrupoMercadoria10)
                Assert.Equal({15D, 5D}, frm.dgItensLancados.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CDec(r.Cells(6).Value)))
                Assert.Equal("20,00", frm.lbValorTotalItensLancados.Text)
                ' + with no line chosen changes nothing.
                frm.dgItensLancados.ClearSelection()
                Clicar(frm.btnItensAdicionarQuantidade)
                Assert.Equal("20,00", frm.lbValorTotalItensLancados.Text)

                Clicar(frm.btnFinalizarPedido)
                Application.DoEvents()
                Assert.False(frm.Visible)
            End Using
            Dim itens = ItensDaMesa(mesa)
            Assert.Equal({$"2 {produtos(16).Descricao}", $"1 {produtos(1).Descricao}"}, itens.Select(Function(i) $"{i.QuantidadeVendida} {i.Descricao}"))
        Finally
            LiberarMesa(mesa)
        End Try
    End Sub

    <Fact>
    Public Sub TouchComboEscolhidoNoDialogoVaiParaAMesaComSuaComposicao()
        PrepararCaixa()
        Dim grupo = "C" & Guid.NewGuid().ToString("N").Substring(0, 9).ToUpper()
        Dim combo = SentarMercadoriaTouch(grupo, $"{grupo} COMBO", 0D, True)
        Dim suco = SentarMercadoriaTouch(grupo & "B", $"{grupo} SUCO", 6D)
        Dim refri = SentarMercadoriaTouch(grupo & "B", $"{grupo} REFRI", 5D)
        Dim bebida As New MercadoriaCombo With {.mercadoria_id = combo.ID, .descricao = "BEBIDA", .quantidade_minima = 1, .quantidade_maxima = 1, .ordem = 1}
        bebida.ID = ControleFactory(Of MercadoriaCombo).GetLocal.Inserir(bebida)
        For Each opcao In {suco, refri}
            ControleFactory(Of MercadoriaComboItem).GetLocal.Inserir(New MercadoriaComboItem With {
                .mercadoria_combo_id = bebida.ID, .mercadoria_id = opcao.ID, .preco_venda = opcao.PrecoVenda - 1, .quantidade = 1, .codigo_pdv = ""})
        Next
        Dim mesa As Integer
        Try
            Using frm = AbrirTouch(mesa)
                Dim respondido = False
                Dim avisos = Janelas(Sub()
                                         For pagina = 1 To 50
                                             If frm.BotaoGrupoMercadoria1.Grupo = grupo OrElse frm.BotaoGrupoMercadoria2.Grupo = grupo OrElse frm.BotaoGrupoMercadoria3.Grupo = grupo OrElse
                                                frm.BotaoGrupoMercadoria4.Grupo = grupo OrElse frm.BotaoGrupoMercadoria5.Grupo = grupo OrElse frm.BotaoGrupoMercadoria6.Grupo = grupo OrElse
                                                frm.BotaoGrupoMercadoria7.Grupo = grupo OrElse frm.BotaoGrupoMercadoria8.Grupo = grupo Then Exit For
                                             Clicar(frm.btnPaginacaoGrupoProxima)
                                         Next
                                         Clicar(Todos(frm).OfType(Of BotaoGrupoMercadoria)().First(Function(b) b.Grupo = grupo))
                                         Clicar(frm.BotaoGrupoMercadoria9)
                                     End Sub,
                                     Function(janela)
                                         Dim dialogo = TryCast(janela, frmBarTouchLancamentoCombo)
                                         If dialogo Is Nothing OrElse respondido Then Return False
                                         respondido = True
                                         Dim opcao = Todos(dialogo).OfType(Of UC_BarTouchLancamentoComboItem)().Single(Function(i) i.ComboItemSelecionado.Id = refri.ID)
                                         Clicar(Todos(opcao).Single(Function(c) c.Name = "btnQuantidadeAdicionar"))
                                         Clicar(dialogo.btnContinuar)
                                         Return True
                                     End Function)
                Assert.Empty(avisos)
                Assert.Equal("4,00", frm.lbValorTotalItensLancados.Text)
                Clicar(frm.btnFinalizarPedido)
            End Using
            Dim item = ItensDaMesa(mesa).Single()
            Assert.Equal($"{combo.ID} 4", $"{item.CodigoMercadoria} {item.PrecoVendido}")
            Dim composicao = New ControleMesaItemAcomp(StringConexaoFactory.GetDefaultStringConnectionMesas).BuscarByField(NameOf(MesaItemAcomp.NumeroMesa), mesa).Single()
            Assert.Equal($"{refri.ID} {item.GUIDItem}", $"{composicao.CodigoMercadoria} {composicao.GUIDItem}")
        Finally
            Call New ControleMesaItemAcomp(StringConexaoFactory.GetDefaultStringConnectionMesas).Deletar($"NumeroMesa = {mesa}")
            LiberarMesa(mesa)
        End Try
    End Sub

    ''' <summary>A table reopened on the touch screen lists its items by name; cancel on its grid with no line chosen changes nothing.</summary>
    <Fact>
    Public Sub TouchReabreAMesaComOsItensPeloNome()
        Dim atendente = LogarOperador()
        Dim produto = SentarMercadoriaTouch("R" & Guid.NewGuid().ToString("N").Substring(0, 9).ToUpper(), "PUDIM", 9D)
        MireriaConfig.BAR_ViaCancelamentoItem = False
        MireriaConfig.Vendas_SolicitarSenhaCancelarVendaItem = False
        Dim conexao = StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Bar)
        Dim mesa = New Global.Mireria.DataManager.Controle.ControleMesa(conexao).Inserir(New Mesa With {.NomeCliente = "", .COOGerencial = "", .DataHoraAbertura = Now, .CodigoAtendimento = CStr(atendente.ID)})
        Try
            Call New ControleMesaItem(conexao).Inserir(New MesaItem With {.IDMesa = mesa, .CodigoMercadoria = produto.ID, .Descricao = produto.Descricao,
                .QuantidadeVendida = 1, .PrecoVendido = 9, .GUIDItem = Guid.NewGuid().ToString()})
            Using frm As New frmBarTouchLancamento(frmBarTouchLancamento.TipoTelaLancamento.APOIO, mesa, 0, 2, atendente.ID)
                frm.Show()
                Application.DoEvents()
                Assert.Equal("PUDIM", frm.dgItensMesa.Rows(0).Cells(3).Value)
                frm.dgItensMesa.ClearSelection()
                frm.dgItensMesa.Focus()
                Assert.Contains("lançado", ComDialogos(Sub() Clicar(frm.btnCancelarItem), Sub(janela) If TypeOf janela Is frmBarSenhaCancelamento Then janela.Close()).Single())
            End Using
        Finally
            LiberarMesa(mesa)
        End Try
    End Sub

    ''' <summary>The combo dialog's notes step: a note typed in the box, then a suggested one tapped: both go with the item.</summary>
    <Fact>
    Public Sub ComboGuardaAObservacaoDigitadaAoTocarUmaSugerida()
        Dim entrada As New ComboEntradaViewModel With {.Produto = New ComboEntradaProdutoViewModel With {.Id = 1, .Descricao = "LANCHE"},
            .ProdutoCombos = New List(Of ComboEntradaProdutoComboViewModel), .Observacoes = New List(Of String) From {"BEM PASSADO"}, .HabilitarObservacoes = True}
        Dim saida As ComboSaidaViewModel = Nothing
        Janelas(Sub() saida = Global.CalraRio.Mireria.View.Bar.Touch.Combo.Util.OpenMontarCombo(entrada),
                Function(janela)
                    Dim dialogo = TryCast(janela, frmBarTouchLancamentoCombo)
                    If dialogo Is Nothing Then Return False
                    Todos(dialogo).OfType(Of UC_BarTouchLancamentoComboObservacoes)().Single().txtObservacoesDoPrato.Text = "SEM SAL"
                    Clicar(Todos(dialogo).Single(Function(c) c.Name = "btnQuantidadeAdicionar"))
                    Clicar(dialogo.btnContinuar)
                    Return True
                End Function)
        Assert.Equal("SEM SAL, BEM PASSADO", saida.VendaItens.Single().VendaItemObservacoes)
    End Sub

    ''' <summary>The support screen on a free table, on the group of a product of its own sold by the kilo (40,00; grams typed) that keeps stock: the product on key 9.</summary>
    Private Shared Function AbrirTouchNoQuilo(ByRef mesa As Integer) As frmBarTouchLancamento
        Dim grupo = "K" & Guid.NewGuid().ToString("N").Substring(0, 9).ToUpper()
        Consultar("UPDATE A_CAIXA_MERCADORIAS SET ConverterEmKg = 1, NaoControlarEstoque = 0 WHERE ID = @valor", SentarMercadoriaTouch(grupo, $"{grupo} QUEIJO", 40D).ID)
        Dim frm = AbrirTouch(mesa)
        For pagina = 1 To 50
            If Todos(frm).OfType(Of BotaoGrupoMercadoria)().Any(Function(b) b.Grupo = grupo) Then Exit For
            Clicar(frm.btnPaginacaoGrupoProxima)
        Next
        Clicar(Todos(frm).OfType(Of BotaoGrupoMercadoria)().First(Function(b) b.Grupo = grupo))
        Return frm
    End Function

    ''' <summary>500 g of a product by the kilo chosen twice: one line of 1 kg on the table.</summary>
    <Fact>
    Public Sub TouchSomaEmQuilosOsGramasDeUmProdutoPorQuiloJaLancado()
        PrepararCaixa()
        Dim mesa As Integer
        Try
            Using frm = AbrirTouchNoQuilo(mesa)
                For vez = 1 To 2
                    frm.txtQuantidade.Text = "500"
                    Clicar(frm.BotaoGrupoMercadoria9)
                Next
                Assert.Equal("40,00", frm.lbValorTotalItensLancados.Text)
                Clicar(frm.btnFinalizarPedido)
            End Using
            Assert.Equal(1.0, ItensDaMesa(mesa).Single().QuantidadeVendida)
        Finally
            LiberarMesa(mesa)
        End Try
    End Sub

    ''' <summary>500 g of a product by the kilo out of stock: refused, no line of it goes onto the table.</summary>
    <Fact>
    Public Sub TouchRecusaSemEstoqueOProdutoPorQuiloSemGuardarALinha()
        PrepararCaixa()
        Dim mesa As Integer
        Try
            Using frm = AbrirTouchNoQuilo(mesa)
                MireriaConfig.BAR_BloquearEstoque = True
                Dim mensagens = ComDialogos(Sub()
                                                frm.txtQuantidade.Text = "500"
                                                Clicar(frm.BotaoGrupoMercadoria9)
                                                Clicar(frm.btnFinalizarPedido)
                                            End Sub)
                Assert.Contains("estoque", mensagens.Single())
            End Using
            Assert.Empty(ItensDaMesa(mesa))
        Finally
            MireriaConfig.BAR_BloquearEstoque = False
            LiberarMesa(mesa)
        End Try
    End Sub

    ''' <summary>A group of the product's combo with its options (product, price in the combo).</summary>
    Private Shared Sub SentarGrupoCombo(produto As Mercadoria, descricao As String, minimo As Integer, maximo As Integer, ParamArray opcoes As Mercadoria())
        Dim grupo As New MercadoriaCombo With {.mercadoria_id = produto.ID, .descricao = descricao, .quantidade_minima = minimo, .quantidade_maxima = maximo, .ordem = 1}
        grupo.ID = ControleFactory(Of MercadoriaCombo).GetLocal.Inserir(grupo)
        For Each opcao In opcoes
            ControleFactory(Of MercadoriaComboItem).GetLocal.Inserir(New MercadoriaComboItem With {
                .mercadoria_combo_id = grupo.ID, .mercadoria_id = opcao.ID, .preco_venda = opcao.PrecoVenda, .quantidade = 1, .codigo_pdv = ""})
        Next
    End Sub

    ''' <summary>
    ''' The support screen (frmBarLancamento) launches by code a combo priced by its choice and an item
    ''' at its own price plus its add-ons (an optional group); F3 puts both on the table with their compositions.
    ''' </summary>
    <Fact>
    Public Sub ApoioLancaComboEItemComAdicionaisPelasEscolhas()
        Dim atendente = LogarOperador()
        MireriaConfig.Vendas_PesquisarPorComanda = False
        MireriaConfig.Vendas_UsarBalanca = False
        Dim grupo = "A" & Guid.NewGuid().ToString("N").Substring(0, 9).ToUpper()
        Dim combo = SentarMercadoriaTouch(grupo, $"{grupo} COMBO", 0D, True), lanche = SentarMercadoriaTouch(grupo, $"{grupo} X-BURGUER", 20D, True)
        Dim suco = SentarMercadoriaTouch(grupo, "SUCO", 10D), refri = SentarMercadoriaTouch(grupo, "REFRI", 8D)
        Dim bacon = SentarMercadoriaTouch(grupo, "BACON", 3D), ovo = SentarMercadoriaTouch(grupo, "OVO", 2D)
        Consultar($"UPDATE A_CAIXA_MERCADORIAS SET Codigo = ID WHERE ID IN ({combo.ID}, {lanche.ID}) AND Grupo = @valor", grupo)
        SentarGrupoCombo(combo, "BEBIDA", 1, 1, suco, refri)
        SentarGrupoCombo(lanche, "ADICIONAIS", 0, 2, bacon, ovo)
        Dim escolhas = {suco.ID, bacon.ID, ovo.ID}
        Dim numero = 800000 + New Random().Next(90000)
        Dim conexao = StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Bar)
        Try
            Using frm As New frmBarLancamento()
                frm.Show()
                Application.DoEvents()
                Dim respondidos As New List(Of Form)
                Dim avisos = Janelas(Sub()
                                         frm.txtID.Text = CStr(numero)
                                         Tecla(frm.txtID, Keys.Enter)
                                         frm.txtAtendente.Text = CStr(atendente.ID)
                                         Tecla(frm.txtAtendente, Keys.Enter)
                                         frm.txtAtendenteSenha.Text = atendente.Senha
                                         Tecla(frm.txtAtendenteSenha, Keys.Enter)
                                         For Each produto In {combo, lanche}
                                             frm.txtPesquisarMercadoria.Text = CStr(produto.ID)
                                             Confirmar(frm.txtPesquisarMercadoria)
                                             frm.txtQuantidade.Text = "1"
                                             Confirmar(frm.txtQuantidade)
                                         Next
                                         Tecla(frm, Keys.F3)
                                     End Sub,
                                     Function(janela)
                                         Dim dialogo = TryCast(janela, frmBarTouchLancamentoCombo)
                                         If dialogo Is Nothing OrElse respondidos.Contains(dialogo) Then Return dialogo IsNot Nothing
                                         respondidos.Add(dialogo)
                                         For Each opcao In Todos(dialogo).OfType(Of UC_BarTouchLancamentoComboItem)().Where(Function(i) escolhas.Contains(i.ComboItemSelecionado.Id)).ToList()
                                             Clicar(Todos(opcao).Single(Function(c) c.Name = "btnQuantidadeAdicionar"))
                                         Next
                                         Clicar(dialogo.btnContinuar)
                                         Return True
                                     End Function)
                Assert.Empty(avisos)
                Assert.Equal(2, respondidos.Count)
            End Using
            Dim itens = New Global.Mireria.DataManager.Controle.ControleMesa(conexao).BuscarById(numero).Itens
            Assert.Equal({(combo.ID, 10.0), (lanche.ID, 25.0)}, itens.OrderBy(Function(i) i.PrecoVendido).Select(Function(i) (i.CodigoMercadoria, i.PrecoVendido)))
            Dim composicoes = New ControleMesaItemAcomp(conexao).BuscarByField(NameOf(MesaItemAcomp.NumeroMesa), numero)
            Assert.Equal({suco.ID, bacon.ID, ovo.ID}.OrderBy(Function(i) i), composicoes.Select(Function(c) c.CodigoMercadoria).OrderBy(Function(i) i))
        Finally
            Call New ControleMesaItemAcomp(conexao).Deletar($"NumeroMesa = {numero}")
            LiberarMesa(numero)
        End Try
    End Sub

    ''' <summary>
    ''' With the total truncated, a quantity of three decimals whose total is a whole number of three
    ''' digits (1,125 at 160,00 = 180) keeps its quantity on the table.
    ''' </summary>
    <Fact>
    Public Sub ApoioTruncaOTotalInteiroSemMudarAQuantidade()
        Dim atendente = LogarOperador()
        MireriaConfig.Vendas_PesquisarPorComanda = False
        MireriaConfig.Vendas_UsarBalanca = False
        Dim grupo = "Q" & Guid.NewGuid().ToString("N").Substring(0, 9).ToUpper()
        Dim porcao = SentarMercadoriaTouch(grupo, $"{grupo} PORCAO", 160D)
        Consultar("UPDATE A_CAIXA_MERCADORIAS SET Codigo = ID WHERE ID = @valor", porcao.ID)
        Dim numero = 800000 + New Random().Next(90000)
        Dim conexao = StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Bar)
        Dim truncar = MireriaConfig.Vendas_TruncarTotal
        MireriaConfig.Vendas_TruncarTotal = True
        Try
            Using frm As New frmBarLancamento()
                frm.Show()
                Application.DoEvents()
                Dim avisos = Janelas(Sub()
                                         frm.txtID.Text = CStr(numero)
                                         Tecla(frm.txtID, Keys.Enter)
                                         frm.txtAtendente.Text = CStr(atendente.ID)
                                         Tecla(frm.txtAtendente, Keys.Enter)
                                         frm.txtAtendenteSenha.Text = atendente.Senha
                                         Tecla(frm.txtAtendenteSenha, Keys.Enter)
                                         frm.txtPesquisarMercadoria.Text = CStr(porcao.ID)
                                         Confirmar(frm.txtPesquisarMercadoria)
                                         frm.txtQuantidade.Text = "1,125"
                                         Confirmar(frm.txtQuantidade)
                                         Tecla(frm, Keys.F3)
                                     End Sub)
                Assert.Empty(avisos)
            End Using
            Dim item = New Global.Mireria.DataManager.Controle.ControleMesa(conexao).BuscarById(numero).Itens.Single()
            Assert.Equal((porcao.ID, 1.125), (item.CodigoMercadoria, item.QuantidadeVendida))
        Finally
            MireriaConfig.Vendas_TruncarTotal = truncar
            LiberarMesa(numero)
        End Try
    End Sub

End Class
