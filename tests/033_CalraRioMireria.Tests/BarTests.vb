Imports System.Reflection
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria

''' <summary>
''' The tables: F10 PAINEL MESAS reaches the table panel; a table is opened on its tile,
''' takes items by code and quantity and is paid in cash through frmVendasCaixaFechamento; the waiter
''' support screen launches onto a table for an attendant with his password; an advance lowers the
''' table's balance.
''' </summary>
Partial Public Class InicioTests

    <Fact>
    Public Sub PainelMesasDoF10AbreATelaQueAConfiguracaoNomeia()
        MireriaConfig.BAR_TipoAberturaRestaurante = Global.Mireria.Configuracao.Modelos.Tipos.TipoAberturaRestaurante.PainelMesas
        Using principal As New frmPrincipal
            principal.Show()
            Application.DoEvents()
            Assert.Equal({GetType(frmBar)}, Telas(principal, Sub() Clicar(principal.BotaoSemFoco2)))
        End Using
    End Sub

    ''' <summary>Enter typed in the box (KeyPress), as the toolkit raises it.</summary>
    Private Shared Sub Confirmar(caixa As Control)
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(caixa, {New KeyPressEventArgs(ChrW(Keys.Enter))})
        Application.DoEvents()
    End Sub

    ''' <summary>Types the product's code, Enter, then the quantity and Enter, as the panel's user does.</summary>
    Private Shared Sub Lancar(frm As frmBar, codigo As Integer, quantidade As String)
        frm.txtPesquisarMercadoria.Text = CStr(codigo)
        Confirmar(frm.txtPesquisarMercadoria)
        frm.txtQuantidade.Text = quantidade
        Tecla(frm.txtQuantidade, Keys.Enter, True)
        Application.DoEvents()
    End Sub

    ''' <summary>A free table number of the panel's first page, and the table opened on its tile.</summary>
    Private Shared Function AbrirMesaLivre(frm As frmBar, ByRef tile As ControleMesa) As Integer
        Dim mesas As New Global.Mireria.DataManager.Controle.ControleMesa(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Bar))
        Dim numero = Enumerable.Range(1, 77).First(Function(n) mesas.BuscarById(n) Is Nothing)
        tile = frm.pnlPrincipal.Controls.OfType(Of ControleMesa)().Single(Function(c) c.ID = numero)
        Return numero
    End Function

    ''' <summary>A product as the back office hands it over: its code (Codigo, which the support screen launches by) is its ID.</summary>
    Private Shared Function SentarMercadoriaComCodigo(preco As Decimal) As Mercadoria
        Dim mercadoria = SentarMercadoria(preco)
        Consultar("UPDATE A_CAIXA_MERCADORIAS SET Codigo = ID WHERE ID = @valor", mercadoria.ID)
        mercadoria.Codigo = CStr(mercadoria.ID)
        Return mercadoria
    End Function

    Private Shared Sub LiberarMesa(numero As Integer)
        Dim conexao = StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Bar)
        Call New Global.Mireria.DataManager.Controle.ControleMesaAdiantamento(conexao).Deletar($"PedidoID = {numero}")
        Call New Global.Mireria.DataManager.Controle.ControleMesaItem(conexao).Deletar($"IDMesa = {numero}")
        Call New Global.Mireria.DataManager.Controle.ControleMesa(conexao).Deletar($"ID = {numero}")
    End Sub

    ''' <summary>F5 on the panel: the closing's total read and 20,00 paid in cash; answers the messages shown.</summary>
    Private Shared Function ReceberEmDinheiro(frm As frmBar, ByRef total As String) As List(Of String)
        Dim lido As String = Nothing, avisos As List(Of String)
        Using relogio As New Timer With {.Interval = 100}
            AddHandler relogio.Tick, Sub()
                                         Dim fechamento = Application.OpenForms.OfType(Of frmVendasCaixaFechamento)().FirstOrDefault(Function(f) f.Visible)
                                         If fechamento Is Nothing Then Return
                                         relogio.Stop()
                                         lido = fechamento.lbTotal.Text
                                         Pagar(fechamento, "_txtDINHEIRO", "20")
                                         Teclar(fechamento, Keys.F9)
                                         ' A refused F9 leaves the closing open: it is closed, so the test fails on the message instead of hanging.
                                         If fechamento.Visible Then fechamento.Close()
                                     End Sub
            relogio.Start()
            avisos = Janelas(Sub() Clicar(frm.btnFecharMesa))
        End Using
        total = lido
        Return avisos
    End Function

    <Fact>
    Public Sub MesaAbertaNoPainelLancaDoisItensEFechaEmDinheiro()
        PrepararCaixa()
        ' The table's attendant: a seller of the register (the order is his).
        LogarOperador()
        Dim mesas As New Global.Mireria.DataManager.Controle.ControleMesa(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Bar))
        Dim cafe = SentarMercadoria(5D), pao = SentarMercadoria(7.5D)
        Dim total As String = Nothing
        Dim tile As ControleMesa = Nothing
        Using frm As New frmBar
            frm.Show()
            Application.DoEvents()
            Dim numero = AbrirMesaLivre(frm, tile)
            Try
                Dim avisos = Janelas(Sub()
                                         Clicar(tile)
                                         Lancar(frm, cafe.ID, "2")
                                         Lancar(frm, pao.ID, "1")
                                     End Sub)
                Assert.Empty(avisos)
                Assert.Equal(2, mesas.BuscarById(numero).Itens.Count)
                Assert.Equal("17,50", frm.lbValorMesa.Text)
                Assert.Equal("17,50", tile.lbValor.Text)

                avisos = ReceberEmDinheiro(frm, total)
                Assert.Empty(avisos)
                Assert.Equal("17,50", total)
                Assert.Null(mesas.BuscarById(numero))
                Assert.False(tile.EmAtendimento)
                Dim venda = Consultar("SELECT * FROM A_CAIXA_VENDA WHERE Mesa = @valor ORDER BY ID DESC LIMIT 1", numero).Rows(0)
                Assert.Equal(17.5D, CDec(venda("ValorTotal")))
                Assert.Equal(2.5D, CDec(venda("Troco")))
                ' A table without a client is billed to the consumer the shipped schema holds (client 1).
                Assert.Equal(1, CInt(venda("ClienteID")))
            Finally
                LiberarMesa(numero)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ApoioLancaNaMesaComASenhaDoAtendenteERecusaAErrada()
        Dim atendente = LogarOperador()
        MireriaConfig.Vendas_PesquisarPorComanda = False
        MireriaConfig.Vendas_UsarBalanca = False
        MireriaConfig.BAR_HabilitarObservacao = False
        Dim cafe = SentarMercadoriaComCodigo(5D), pao = SentarMercadoriaComCodigo(7.5D)
        Dim numero = 800000 + New Random().Next(90000)
        ' The tables' database at a version with the KDS order's columns (GUID, sequence).
        Dim versao = Global.Mireria.DataManager.SQLCreator.VersaoBancoRestaurante
        Global.Mireria.DataManager.SQLCreator.VersaoBancoRestaurante = 32
        Dim configuracoes As New Global.Mireria.DataManager.Controle.ControleMesaConfig(StringConexaoFactory.GetDefaultStringConnectionMesas)
        Dim configuracao = configuracoes.BuscarTodos().FirstOrDefault()
        If configuracao Is Nothing Then configuracoes.Inserir(New MesaConfig With {.VersaoBanco = 32}) Else configuracao.VersaoBanco = 32 : configuracoes.Atualizar(configuracao)
        Try
            Using frm As New frmBarLancamento()
                frm.Show()
                Application.DoEvents()
                Dim avisos = Janelas(Sub()
                                         frm.txtID.Text = CStr(numero)
                                         Tecla(frm.txtID, Keys.Enter)
                                         frm.txtAtendente.Text = CStr(atendente.ID)
                                         Tecla(frm.txtAtendente, Keys.Enter)
                                         frm.txtAtendenteSenha.Text = "errada"
                                         Tecla(frm.txtAtendenteSenha, Keys.Enter)
                                         frm.txtPesquisarMercadoria.Text = CStr(cafe.ID)
                                         Confirmar(frm.txtPesquisarMercadoria)
                                         Confirmar(frm.txtQuantidade)
                                     End Sub)
                Assert.Equal({"Aviso: Senha do atendente inválida", "Aviso: Informe o atendente e a senha"}, avisos)
                Assert.Equal(0, frm.dgMercadorias.Rows.Count)

                avisos = Janelas(Sub()
                                     frm.txtAtendenteSenha.Text = atendente.Senha
                                     Tecla(frm.txtAtendenteSenha, Keys.Enter)
                                     For Each lancado In {(cafe, "2"), (pao, "1")}
                                         frm.txtPesquisarMercadoria.Text = CStr(lancado.Item1.ID)
                                         Confirmar(frm.txtPesquisarMercadoria)
                                         frm.txtQuantidade.Text = lancado.Item2
                                         Confirmar(frm.txtQuantidade)
                                     Next
                                 End Sub)
                Assert.Empty(avisos)
                Assert.Equal(2, frm.dgMercadorias.Rows.Count)
                Assert.Equal("17,50", frm.lbTotalaPagar.Text)

                ' F3: the order goes onto the table, opened in the attendant's name; the table read again shows it.
                avisos = Janelas(Sub() Tecla(frm, Keys.F3))
                Assert.Empty(avisos)
                Assert.Equal(0, frm.dgMercadorias.Rows.Count)
                Dim mesa = New Global.Mireria.DataManager.Controle.ControleMesa(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Bar)).BuscarById(numero)
                Assert.Equal(atendente.Nome, mesa.NomeAtendimento)
                Assert.Equal({(cafe.ID, 2.0), (pao.ID, 1.0)}, mesa.Itens.OrderBy(Function(i) i.PrecoVendido).Select(Function(i) (i.CodigoMercadoria, i.QuantidadeVendida)))
                ' The kitchen display shows the launch as one order of both items, numbered, at the time of the launch.
                Dim pedido = KDS.Service.CarregarPedidos().Single(Function(p) p.Mesa = numero)
                Assert.Equal(2, pedido.Itens.Count)
                Assert.True(pedido.Sequencia > 0)
                ' (the database's clock, which may keep another time zone than the test's)
                Assert.All(mesa.Itens, Sub(i) Assert.InRange(i.DataHoraRegistro, Date.Now.AddHours(-15), Date.Now.AddHours(15)))
                frm.txtID.Text = CStr(numero)
                Tecla(frm.txtID, Keys.Enter)
                Assert.Equal(2, frm.dgMercadoriasNaMesa.Rows.Count)
                Assert.Equal("17,50", frm.lbTotalaPagar.Text)
            End Using
        Finally
            LiberarMesa(numero)
            Global.Mireria.DataManager.SQLCreator.VersaoBancoRestaurante = versao
        End Try
    End Sub

    <Fact>
    Public Sub AdiantamentoNaMesaBaixaOSaldo()
        PrepararCaixa()
        ' The table's attendant is a seller of a store: the receipt's header is that store's.
        LogarOperador()
        MireriaConfig.PMTipoImpressao = TipoImpressao.Spooler
        MireriaConfig.PMPorta = "PDF"
        Dim cafe = SentarMercadoria(10D)
        Dim tile As ControleMesa = Nothing
        Dim antes = PdfsNaFila()
        Using frm As New frmBar
            frm.Show()
            Application.DoEvents()
            Dim numero = AbrirMesaLivre(frm, tile)
            Try
                Dim respondido = False
                Dim avisos = Janelas(Sub()
                                         Clicar(tile)
                                         Lancar(frm, cafe.ID, "1")
                                         Clicar(frm.btnAdiantamento)
                                     End Sub,
                                     Function(janela)
                                         Dim adiantamento = TryCast(janela, frmBarAdiantamento)
                                         If adiantamento Is Nothing Then Return False
                                         If respondido Then Return True
                                         respondido = True
                                         adiantamento.txtClienteNome.Text = "CLIENTE"
                                         adiantamento.txtValorAdiantamento.Text = "4"
                                         adiantamento.cbForma.Text = "ESPÉCIE"
                                         ' Saved from the message loop, not inside the tick: a message the saving shows gets its own tick.
                                         adiantamento.BeginInvoke(New MethodInvoker(Sub()
                                                                                        Chamar(adiantamento, "btnSalvar_Click", adiantamento.btnSalvar, EventArgs.Empty)
                                                                                        adiantamento.Close()
                                                                                    End Sub))
                                         Return True
                                     End Function)
                Assert.Empty(avisos)
                Assert.Equal("10,00", frm.lbValorMesa.Text)
                Assert.Equal("4,00", frm.lbAdiantamento.Text)
                Assert.Equal("6,00", frm.lblValorRestante.Text)
                Assert.NotEqual(0, NovosPdfs(antes))
            Finally
                LiberarMesa(numero)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub F2TransfereOsItensDaMesaParaAMesaDigitada()
        LogarOperador()
        Dim mesas As New Global.Mireria.DataManager.Controle.ControleMesa(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Bar))
        Dim cafe = SentarMercadoria(5D)
        Dim tile As ControleMesa = Nothing, outra As ControleMesa = Nothing
        Using frm As New frmBar
            frm.Show()
            Application.DoEvents()
            Dim numero = AbrirMesaLivre(frm, tile), destino = 0
            Try
                Clicar(tile)
                Lancar(frm, cafe.ID, "2")
                destino = AbrirMesaLivre(frm, outra)
                Dim avisos = Janelas(Sub() Tecla(frm, Keys.F2),
                                     Function(janela)
                                         Dim caixa = Todos(janela).OfType(Of TextBox)().FirstOrDefault()
                                         If caixa Is Nothing Then Return False
                                         caixa.Text = CStr(destino)
                                         janela.AcceptButton.PerformClick()
                                         Return True
                                     End Function)
                Assert.Empty(avisos)
                Assert.Null(mesas.BuscarById(numero))
                Assert.Equal({(cafe.ID, 2.0, numero)}, mesas.BuscarById(destino).Itens.Select(Function(i) (i.CodigoMercadoria, i.QuantidadeVendida, i.NumeroMesaOrigem)))
            Finally
                LiberarMesa(numero)
                If destino <> 0 Then LiberarMesa(destino)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub F6CancelaOItemMarcadoComASenhaEOMotivo()
        Dim operador = LogarOperador()
        MireriaConfig.Vendas_SolicitarSenhaCancelarVendaItem = True
        Dim itens As New Global.Mireria.DataManager.Controle.ControleMesaItem(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Bar))
        Dim cafe = SentarMercadoria(5D), pao = SentarMercadoria(7.5D)
        Dim tile As ControleMesa = Nothing
        Using frm As New frmBar
            frm.Show()
            Application.DoEvents()
            Dim numero = AbrirMesaLivre(frm, tile)
            Try
                Clicar(tile)
                Lancar(frm, cafe.ID, "2")
                Lancar(frm, pao.ID, "1")
                frm.MesaItensDataGridView.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CType(r.DataBoundItem, MesaItem)).Single(Function(i) i.CodigoMercadoria = cafe.ID).Selecionado = True
                Dim avisos = Janelas(Sub() Tecla(frm, Keys.F6),
                                     Function(janela)
                                         Dim senha = TryCast(janela, frmBarSenhaCancelamento)
                                         If senha Is Nothing Then Return False
                                         senha.txtSenha.Text = operador.Senha
                                         senha.txtMotivo.Text = "Desistiu"
                                         senha.btnConfirmar.PerformClick()
                                         Return True
                                     End Function)
                Assert.Empty(avisos)
                Dim salvo = itens.BuscarByField("IDMesa", numero).Single(Function(i) i.CodigoMercadoria = cafe.ID)
                Assert.Equal({CObj(True), 2.0, "Desistiu", operador.Nome, False}, {CObj(salvo.Cancelado), salvo.QuantidadeCancelada, salvo.CancelamentoMotivo, salvo.CancelamentoUsuario, salvo.Impresso})
                Assert.False(itens.BuscarByField("IDMesa", numero).Single(Function(i) i.CodigoMercadoria = pao.ID).Cancelado)
                Assert.Equal("7,50", frm.lbValorMesa.Text)
            Finally
                LiberarMesa(numero)
            End Try
        End Using
    End Sub

    ''' <summary>Alt+E takes the fee off, Alt+D gives the agreement discount, Alt+J joins a table; F5 receives both.</summary>
    <Fact>
    Public Sub TaxaRemovidaDescontoConvenioEMesaJuntadaSaoRecebidosJuntos()
        PrepararCaixa()
        LogarOperador()
        CalraRio.Mireria.Util.Sessao.EmpresaLogada.TaxaServico = 10
        ' With the fee module the sale's lines carry their fee: none for a table that takes none.
        MireriaConfig.Modulos_HabilitarBar10PorCento = True
        Dim mesas As New Global.Mireria.DataManager.Controle.ControleMesa(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Bar))
        Dim cafe = SentarMercadoria(10D), pao = SentarMercadoria(10D)
        Dim tile As ControleMesa = Nothing, outra As ControleMesa = Nothing
        Dim total As String = Nothing
        Using frm As New frmBar
            frm.Show()
            Application.DoEvents()
            Dim juntada = AbrirMesaLivre(frm, outra), numero = 0
            Try
                Clicar(outra)
                Lancar(frm, pao.ID, "1")
                numero = AbrirMesaLivre(frm, tile)
                Clicar(tile)
                Lancar(frm, cafe.ID, "1")
                Assert.Equal("1,00", frm.lbValorServico.Text)
                Dim avisos = Janelas(Sub()
                                         Tecla(frm, Keys.Alt Or Keys.E)
                                         Tecla(frm, Keys.Alt Or Keys.D)
                                         Tecla(frm, Keys.Alt Or Keys.J)
                                     End Sub,
                                     Function(janela)
                                         If TypeOf janela Is frmTecladoNumerico Then
                                             CType(janela, frmTecladoNumerico).txtTextoEditado.Text = "10"
                                             janela.DialogResult = DialogResult.OK
                                             Return True
                                         End If
                                         Dim caixa = Todos(janela).OfType(Of TextBox)().FirstOrDefault()
                                         If caixa Is Nothing Then Return False
                                         caixa.Text = CStr(juntada)
                                         janela.AcceptButton.PerformClick()
                                         Return True
                                     End Function)
                Assert.Empty(avisos)
                ' Mesa.DescontoValor takes the percentage of the items with their fee (11,00), also when the table takes none.
                Assert.Equal({"0,00", "1,10", "8,90"}, {frm.lbValorServico.Text, frm.lbDesconto.Text, frm.lbValorMesa.Text})
                Assert.Equal(CStr(numero), outra.lbNumeroAgrupamento.Text)

                avisos = ReceberEmDinheiro(frm, total)
                Assert.Empty(avisos)
                ' 10,00 without fee, 11,00 of the joined table (which keeps its fee), less the discount.
                Assert.Equal("19,90", total)
                Assert.Null(mesas.BuscarById(numero))
                Assert.Null(mesas.BuscarById(juntada))
            Finally
                CalraRio.Mireria.Util.Sessao.EmpresaLogada.TaxaServico = 0
                MireriaConfig.Modulos_HabilitarBar10PorCento = False
                LiberarMesa(juntada)
                If numero <> 0 Then LiberarMesa(numero)
            End Try
        End Using
    End Sub

End Class
