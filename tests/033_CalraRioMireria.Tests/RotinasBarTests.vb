Imports System.IO
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.DataManager
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria

''' <summary>
''' The tables' printing and calls: the print manager the main window starts prints a
''' table item's kitchen slip and, once it is cancelled, its cancellation slip; an online menu's
''' launch accepted in its manager; the order-ready call launched and shown on the call panel that
''' F10 opens.
''' </summary>
Partial Public Class InicioTests

    ''' <summary>
    ''' Under BAR_GerenciadorImpressao the main window's print manager prints the items a terminal
    ''' left unprinted on a table (as the electronic comanda does) on their sector's printer, the
    ''' table's check once it is asked for, then the cancellation slip of the item cancelled there;
    ''' it stops with the window.
    ''' </summary>
    <Fact>
    Public Sub GerenciadorDeImpressaoImprimeAViaDaCozinhaAConferenciaEACancelamento()
        Dim setor As RestauranteSetor = Nothing
        Dim mesa As Mesa = Nothing
        Dim mercadoria = MesaComProdutoNoSetor(setor, mesa)
        Dim itens As New ControleMesaItem(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Bar))
        Dim item As New MesaItem With {.IDMesa = mesa.ID, .CodigoMercadoria = mercadoria.ID, .Descricao = mercadoria.Descricao, .QuantidadeVendida = 2, .PrecoVendido = 12, .GUIDItem = Guid.NewGuid().ToString()}
        Dim motivo = "DESISTIU " & Guid.NewGuid().ToString("N").Substring(0, 6).ToUpper()
        MireriaConfig.BAR_GerenciadorImpressao = True
        MireriaConfig.BAR_GerenciadorImpressaoIntervalo = 0
        MireriaConfig.BAR_ViaCancelamentoItem = True
        MireriaConfig.BAR_HabilitarTaNoMenu = False
        MireriaConfig.Modulos_CatracaEletronica = False
        MireriaConfig.PMTipoImpressao = TipoImpressao.Spooler
        MireriaConfig.PMPorta = "PDF"
        Dim antes = PdfsNaFila()
        Try
            Using principal As New frmPrincipal
                principal.Show()
                Application.DoEvents()
                Assert.True(Aguardar(Function() Bar.Impressoes.ServicoImpressao.EmExecucao, 10))
                item.ID = itens.Inserir(item)
                Dim via = ViaImpressa(antes, mercadoria.Descricao)
                Assert.NotNull(via)
                Assert.Contains(setor.DescricaoSetor, via)
                Assert.DoesNotContain("CANCELAMENTO", via)
                Assert.True(Aguardar(Function() itens.BuscarById(item.ID).Impresso, 10))

                ' The bill asked for at the table: its check, with the table's items, and the table sealed.
                Dim mesas As New Global.Mireria.DataManager.Controle.ControleMesa(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Bar))
                Dim pedida = mesas.BuscarById(mesa.ID)
                pedida.SolicitadoConferencia = True
                mesas.Atualizar(pedida)
                Dim conferencia = ViaImpressa(antes, "CONFERENCIA DE MESA")
                Assert.NotNull(conferencia)
                Assert.Contains($"MESA: {mesa.ID}", conferencia)
                Assert.Contains((24D).ToString("0.00"), conferencia)
                Assert.True(Aguardar(Function() mesas.BuscarById(mesa.ID).Lacrar, 10))

                Dim cancelado = itens.BuscarById(item.ID)
                cancelado.Cancelado = True
                cancelado.QuantidadeCancelada = 2
                cancelado.CancelamentoMotivo = motivo
                cancelado.Impresso = False
                itens.Atualizar(cancelado)
                Dim viaCancelamento = ViaImpressa(antes, motivo)
                Assert.NotNull(viaCancelamento)
                Assert.Contains("CANCELAMENTO", viaCancelamento)
                Assert.Contains(mercadoria.Descricao, viaCancelamento)
                principal.Close()
            End Using
            Assert.True(Aguardar(Function() Not Bar.Impressoes.ServicoImpressao.EmExecucao, 10))
        Finally
            Bar.Impressoes.ServicoImpressao.CancelarExecucao = Bar.Impressoes.ServicoImpressao.EmExecucao
            MireriaConfig.BAR_GerenciadorImpressao = False
            LimparMesaComProdutoNoSetor(mercadoria, setor, mesa, antes)
        End Try
    End Sub

    ''' <summary>
    ''' A table launched on the support screen (F3) and another on the touch screen, with
    ''' the print manager on: the screens leave the slips to it, and one pass of it prints each table's
    ''' items once, on a slip of their own headed by their table.
    ''' </summary>
    <Fact>
    Public Sub ApoioETouchComGerenciadorSaemUmaViaPorMesa()
        Dim setor As RestauranteSetor = Nothing
        Dim mesa As Mesa = Nothing
        Dim lanche = MesaComProdutoNoSetor(setor, mesa)
        Dim atendente = Global.CalraRio.Mireria.Util.Sessao.VendedorLogado
        Consultar("UPDATE A_CAIXA_MERCADORIAS SET Codigo = ID WHERE ID = @valor", lanche.ID)
        Dim grupo = "S" & Guid.NewGuid().ToString("N").Substring(0, 9).ToUpper()
        Dim suco = SentarMercadoriaTouch(grupo, grupo & " SUCO", 6D)
        Dim ligacoes As New ControleMercadoriaSetorImpressao(StringConexaoFactory.GetDefaultStringConnectionLocal())
        ligacoes.Inserir(New MercadoriaSetorImpressao With {.mercadoria_id = suco.ID, .setor_impressao_id = setor.ID})
        MireriaConfig.BAR_GerenciadorImpressao = True
        MireriaConfig.BAR_GerenciadorImpressaoIntervalo = 0
        MireriaConfig.BAR_HabilitarTaNoMenu = False
        MireriaConfig.Modulos_CatracaEletronica = False
        MireriaConfig.BAR_ImprimirPorVia = False
        MireriaConfig.Vendas_PesquisarPorComanda = False
        MireriaConfig.Vendas_UsarBalanca = False
        MireriaConfig.PMTipoImpressao = TipoImpressao.Spooler
        MireriaConfig.PMPorta = "PDF"
        Dim antes = PdfsNaFila()
        Dim mesaTouch As Integer
        Try
            Using apoio As New frmBarLancamento()
                apoio.Show()
                Application.DoEvents()
                Assert.Empty(Janelas(Sub()
                                         apoio.txtID.Text = CStr(mesa.ID)
                                         Tecla(apoio.txtID, Keys.Enter)
                                         apoio.txtAtendente.Text = CStr(atendente.ID)
                                         Tecla(apoio.txtAtendente, Keys.Enter)
                                         apoio.txtAtendenteSenha.Text = atendente.Senha
                                         Tecla(apoio.txtAtendenteSenha, Keys.Enter)
                                         apoio.txtPesquisarMercadoria.Text = CStr(lanche.ID)
                                         Confirmar(apoio.txtPesquisarMercadoria)
                                         Confirmar(apoio.txtQuantidade)
                                         Tecla(apoio, Keys.F3)
                                     End Sub))
            End Using
            Using touch = AbrirTouch(mesaTouch)
                For pagina = 1 To 50
                    If Todos(touch).OfType(Of BotaoGrupoMercadoria)().Any(Function(b) b.Grupo = grupo) Then Exit For
                    Clicar(touch.btnPaginacaoGrupoProxima)
                Next
                Clicar(Todos(touch).OfType(Of BotaoGrupoMercadoria)().First(Function(b) b.Grupo = grupo))
                Clicar(touch.BotaoGrupoMercadoria9)
                Clicar(touch.btnFinalizarPedido)
            End Using
            Dim itens As New ControleMesaItem(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Bar))
            Using principal As New frmPrincipal
                principal.Show()
                Assert.True(Aguardar(Function() itens.BuscarByWhere($"IDMesa IN ({mesa.ID}, {mesaTouch})").All(Function(i) i.Impresso), 10))
                principal.Close()
            End Using
            Assert.True(Aguardar(Function() Not Bar.Impressoes.ServicoImpressao.EmExecucao, 10))
            Dim viaApoio = ViaImpressa(antes, lanche.Descricao), viaTouch = ViaImpressa(antes, suco.Descricao)
            Assert.Contains($"SERVICO{vbLf}Mesa: {mesa.ID}{vbLf}", viaApoio)
            Assert.DoesNotContain(suco.Descricao, viaApoio)
            Assert.Contains($"SERVICO{vbLf}Mesa: {mesaTouch}{vbLf}", viaTouch)
            Assert.DoesNotContain(lanche.Descricao, viaTouch)
            ' The queue prints in order: a slip the screens had printed would have come out before these.
            Assert.Null(ViaImpressa(antes, lanche.Descricao, 0))
            Assert.Null(ViaImpressa(antes, suco.Descricao, 0))
        Finally
            Bar.Impressoes.ServicoImpressao.CancelarExecucao = Bar.Impressoes.ServicoImpressao.EmExecucao
            MireriaConfig.BAR_GerenciadorImpressao = False
            ligacoes.Deletar($"mercadoria_id = {suco.ID}")
            LiberarMesa(mesaTouch)
            LimparMesaComProdutoNoSetor(lanche, setor, mesa, antes)
        End Try
    End Sub

    ''' <summary>
    ''' A launch the online menu ("Tá no menu") left waiting on a table: its manager lists its
    ''' product and Aceitar confirms it and prints its slip (no print manager on this terminal).
    ''' </summary>
    <Fact>
    Public Sub PedidoDoTaNoMenuAceitoEhConfirmadoEImpresso()
        Dim setor As RestauranteSetor = Nothing
        Dim mesa As Mesa = Nothing
        Dim mercadoria = MesaComProdutoNoSetor(setor, mesa)
        Dim itens As New ControleMesaItem(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Bar))
        Dim lancamento = Guid.NewGuid().ToString()
        ' The launch's columns (V27) are those of the tables' database as its updater leaves it.
        Dim versao = SQLCreator.VersaoBancoRestaurante
        SQLCreator.VersaoBancoRestaurante = 32
        Dim item As New MesaItem With {.IDMesa = mesa.ID, .CodigoMercadoria = mercadoria.ID, .Descricao = mercadoria.Descricao, .QuantidadeVendida = 1, .PrecoVendido = 12,
            .GUIDItem = Guid.NewGuid().ToString(), .lancamento_guid = lancamento, .lancamento_origem = "ta_no_menu", .lancamento_confirmado = False, .Impresso = True}
        item.ID = itens.Inserir(item)
        MireriaConfig.BAR_GerenciadorImpressao = False
        MireriaConfig.BAR_ImpressaoASync = False
        MireriaConfig.PMTipoImpressao = TipoImpressao.Spooler
        Dim antes = PdfsNaFila()
        Try
            Using gerenciador As New frmTanoMenuGerenciadorPedidos(mesa.ID, lancamento)
                gerenciador.Show()
                Application.DoEvents()
                Dim produtos = gerenciador.pnProdutos.Controls.OfType(Of ucProdutosSolicitados)().Single()
                Assert.Equal(mercadoria.Descricao, produtos.dgvProdutos.Rows(0).Cells("Descricao").Value)
                gerenciador.btnAceitar.PerformClick()
            End Using
            Assert.True(itens.BuscarById(item.ID).lancamento_confirmado)
            Assert.NotNull(ViaImpressa(antes, mercadoria.Descricao))
        Finally
            SQLCreator.VersaoBancoRestaurante = versao
            LimparMesaComProdutoNoSetor(mercadoria, setor, mesa, antes)
        End Try
    End Sub

    ''' <summary>
    ''' An item that joins an older launch takes that launch's order number; the stored last number
    ''' stays the highest given, so the next new launch gets the one after it.
    ''' </summary>
    <Fact>
    Public Sub ItemDeLancamentoAntigoNaoBaixaOUltimoNumeroDePedido()
        Dim versao = Global.Mireria.DataManager.SQLCreator.VersaoBancoRestaurante
        Global.Mireria.DataManager.SQLCreator.VersaoBancoRestaurante = 32
        Dim configuracoes As New ControleMesaConfig(StringConexaoFactory.GetDefaultStringConnectionMesas)
        Dim configuracao = configuracoes.BuscarTodos().FirstOrDefault()
        If configuracao Is Nothing Then configuracoes.Inserir(New MesaConfig With {.VersaoBanco = 32}) : configuracao = configuracoes.BuscarTodos().First() Else configuracao.VersaoBanco = 32
        configuracao.pedido_sequencia_ultimo_numero = 41
        configuracoes.Atualizar(configuracao)
        Try
            Dim antigo As New MesaItem With {.lancamento_guid = Guid.NewGuid().ToString(), .pedido_sequencia = 5}
            Dim junto = Bar.Util.Util_RotinasBar.SetProximaSequencia(New MesaItem With {.lancamento_guid = antigo.lancamento_guid}, New List(Of MesaItem) From {antigo})
            Dim novo = Bar.Util.Util_RotinasBar.SetProximaSequencia(New MesaItem With {.lancamento_guid = Guid.NewGuid().ToString()}, New List(Of MesaItem))

            Assert.Equal(5, junto.pedido_sequencia)
            Assert.Equal(42, novo.pedido_sequencia)
        Finally
            Global.Mireria.DataManager.SQLCreator.VersaoBancoRestaurante = versao
        End Try
    End Sub

    ''' <summary>
    ''' The tables' panel opened by F10 and closed, then two online-menu orders left
    ''' unconfirmed on a table while the user is elsewhere: the panel opened again (its refresh every
    ''' second here) tells of them with one notice, not none (the closed panel's refresh took them)
    ''' nor one a refresh.
    ''' </summary>
    <Fact>
    Public Sub DoisPedidosDoTaNoMenuDaoUmAvisoNoPainel()
        Dim setor As RestauranteSetor = Nothing
        Dim mesa As Mesa = Nothing
        Dim mercadoria = MesaComProdutoNoSetor(setor, mesa)
        Dim itens As New ControleMesaItem(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Bar))
        Dim versao = SQLCreator.VersaoBancoRestaurante
        SQLCreator.VersaoBancoRestaurante = 32
        MireriaConfig.Modulos_HabilitarBar = True
        MireriaConfig.BAR_HabilitarTaNoMenu = True
        MireriaConfig.BAR_TaNoMenuAceiteAutomatico = False
        MireriaConfig.Modulos_AlertarMesas = False
        MireriaConfig.BAR_IntervaloAtualizacaoPainelMesas = 1
        Dim avisos As Integer
        Try
            Using principal As New frmPrincipal
                principal.Show()
                Application.DoEvents()
                ComDialogos(Sub() Tecla(principal, Keys.F10), Sub(janela) If TypeOf janela Is frmBar Then janela.Close())
                For pedido = 1 To 2
                    itens.Inserir(New MesaItem With {.IDMesa = mesa.ID, .CodigoMercadoria = mercadoria.ID, .Descricao = mercadoria.Descricao, .QuantidadeVendida = 1, .PrecoVendido = 12,
                        .GUIDItem = Guid.NewGuid().ToString(), .lancamento_guid = Guid.NewGuid().ToString(), .lancamento_origem = "ta_no_menu", .lancamento_confirmado = False, .Impresso = True})
                Next
                ' Some seconds elsewhere, in which a closed panel's refresh would run.
                Aguardar(Function() False, 3)
                ' The notice is a plain window of the toolkit's: ComDialogos closes it as it shows and keeps its title.
                avisos = ComDialogos(Sub() Tecla(principal, Keys.F10),
                                     Sub(janela)
                                         If TypeOf janela IsNot frmBar Then Return
                                         ' Some panel updates, one a second: a notice for the orders, and no other.
                                         Aguardar(Function() False, 5)
                                         janela.Close()
                                     End Sub).Where(Function(m) m.EndsWith("Tá no menu")).Count()
            End Using
        Finally
            MireriaConfig.Modulos_HabilitarBar = False
            MireriaConfig.BAR_HabilitarTaNoMenu = False
            MireriaConfig.BAR_IntervaloAtualizacaoPainelMesas = 40
            SQLCreator.VersaoBancoRestaurante = versao
            LimparMesaComProdutoNoSetor(mercadoria, setor, mesa, PdfsNaFila())
        End Try
        Assert.Equal(1, avisos)
    End Sub

    ''' <summary>The electronic comanda's QR code names the MySQL host alone and its port apart.</summary>
    <Fact>
    Public Sub QrCodeDaComandaSeparaOServidorDaPorta()
        MireriaConfig.Mobilidade_Servidor = "127.0.0.1:3307"
        Dim lido As String
        Try
            Using qr As New frmConfigQrCodeComanda
                qr.Show()
                Application.DoEvents()
                lido = New ZXing.BarcodeReader().Decode(DirectCast(qr.pbConfiguracaoComanda.Image, Drawing.Bitmap)).Text
            End Using
        Finally
            MireriaConfig.Mobilidade_Servidor = "127.0.0.1"
        End Try
        Assert.Contains("servidorendereco=127.0.0.1|servidorporta=3307|", lido)
    End Sub

    ''' <summary>A product printed in a sector of its own (the cups "PDF" queue) and an open table, the operator logged in.</summary>
    Private Shared Function MesaComProdutoNoSetor(ByRef setor As RestauranteSetor, ByRef mesa As Mesa) As Mercadoria
        LogarOperador()
        Dim mercadoria = SentarMercadoria(12D)
        setor = New RestauranteSetor With {.DescricaoSetor = "COZINHA " & Guid.NewGuid().ToString("N").Substring(0, 6), .DescricaoImpressora = "PDF"}
        setor.ID = ControleFactory(Of RestauranteSetor).GetLocal().Inserir(setor)
        Call New ControleMercadoriaSetorImpressao(StringConexaoFactory.GetDefaultStringConnectionLocal()).Inserir(New MercadoriaSetorImpressao With {.mercadoria_id = mercadoria.ID, .setor_impressao_id = setor.ID})
        mesa = New Mesa With {.NomeCliente = "M" & Guid.NewGuid().ToString("N").Substring(0, 10), .COOGerencial = "", .DataHoraAbertura = Now}
        mesa.ID = New Global.Mireria.DataManager.Controle.ControleMesa(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Bar)).Inserir(mesa)
        Return mercadoria
    End Function

    ''' <summary>The table, its items, the sector and its link taken away, and the PDFs printed since antes.</summary>
    Private Shared Sub LimparMesaComProdutoNoSetor(mercadoria As Mercadoria, setor As RestauranteSetor, mesa As Mesa, antes As String())
        LiberarMesa(mesa.ID)
        Call New ControleMercadoriaSetorImpressao(StringConexaoFactory.GetDefaultStringConnectionLocal()).Deletar($"mercadoria_id = {mercadoria.ID}")
        ControleFactory(Of RestauranteSetor).GetLocal().Deletar($"ID = {setor.ID}")
        For Each outro In PdfsNaFila().Except(antes)
            File.Delete(outro)
        Next
    End Sub

    ''' <summary>An order number called from frmBar's Alt+P (frmPainelChamadaLancar) is the one F10's call panel (PainelChamada) shows large.</summary>
    <Fact>
    Public Sub PedidoLancadoApareceNoPainelDeChamada()
        LogarOperador()
        Dim numero = CStr(New Random().Next(100000, 999999))
        Dim chamado = False
        Using frm As New frmBar
            frm.Show()
            Application.DoEvents()
            Dim avisos = Janelas(Sub() Tecla(frm, Keys.Alt Or Keys.P),
                                 Function(janela)
                                     Dim lancar = TryCast(janela, frmPainelChamadaLancar)
                                     If lancar Is Nothing Then Return False
                                     lancar.txtPedido.Text = numero
                                     lancar.btnChamar.PerformClick()
                                     chamado = lancar.txtPedido.Text = ""
                                     lancar.Close()
                                     Return True
                                 End Function)
            Assert.Empty(avisos)
        End Using
        Assert.True(chamado)

        MireriaConfig.BAR_TipoAberturaRestaurante = Global.Mireria.Configuracao.Modelos.Tipos.TipoAberturaRestaurante.PainelChamada
        Dim mostrado As String = Nothing
        Try
            Using principal As New frmPrincipal
                principal.Show()
                Application.DoEvents()
                ComDialogos(Sub() Clicar(principal.BotaoSemFoco2),
                            Sub(janela)
                                If TypeOf janela IsNot frmPainelChamada Then Return
                                Dim painel = DirectCast(janela, frmPainelChamada)
                                Aguardar(Function() painel.txtID.Text = numero, 10)
                                mostrado = painel.txtID.Text
                                painel.Close()
                            End Sub)
            End Using
        Finally
            MireriaConfig.BAR_TipoAberturaRestaurante = Global.Mireria.Configuracao.Modelos.Tipos.TipoAberturaRestaurante.PainelMesas
        End Try
        Assert.Equal(numero, mostrado)
    End Sub

    ''' <summary>
    ''' The text of the first PDF beyond antes in the "PDF" queue's folder that holds texto (waited
    ''' for up to segundos, then removed); Nothing when none came.
    ''' </summary>
    Private Shared Function ViaImpressa(antes As String(), texto As String, Optional segundos As Integer = 20) As String
        Dim limite = DateTime.Now.AddSeconds(segundos)
        Do
            For Each novo In PdfsNaFila().Except(antes)
                Using pdftotext = Process.Start(New ProcessStartInfo("pdftotext", $"""{novo}"" -") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
                    Dim lido = pdftotext.StandardOutput.ReadToEnd()
                    pdftotext.WaitForExit()
                    If lido.Contains(texto) Then
                        File.Delete(novo)
                        Return lido
                    End If
                End Using
            Next
            Application.DoEvents()
            Threading.Thread.Sleep(200)
        Loop While DateTime.Now < limite
        Return Nothing
    End Function

End Class
