Imports System.IO
Imports System.Text.RegularExpressions
Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria
Imports CalraRio.Mireria.Util

''' <summary>
''' F11 FUNÇÕES (frmMenuFiscal2) and its sangria: the amount is checked, the slip printed by the
''' fiscal printer (the ECF stand-in's record) and the cash entry saved on MariaDB, where the sangria
''' alert of the main window reads the day's cash back.
''' </summary>
Partial Public Class InicioTests

    <Fact>
    Public Sub F11AbreAsFuncoesDoCaixa()
        PrepararCaixa()
        Using principal As New frmPrincipal
            principal.Show()
            Application.DoEvents()
            Assert.Equal({GetType(frmMenuFiscal2)}, Telas(principal, Sub() Tecla(principal, Keys.F11)))
        End Using
    End Sub

    <Fact>
    Public Sub ReducaoZDoF11ConfirmadaSaiNaImpressora()
        Dim impresso = PrepararCaixa()
        Dim mensagens As List(Of String)
        Using principal As New frmPrincipal
            mensagens = ComDialogos(Sub()
                                        principal.Show()
                                        Application.DoEvents()
                                        Tecla(principal, Keys.F11)
                                    End Sub,
                                    Sub(janela)
                                        If TypeOf janela IsNot frmMenuFiscal2 Then Return
                                        DirectCast(janela, frmMenuFiscal2).btnReducaoZ.PerformClick()
                                        janela.Close()
                                    End Sub)
        End Using

        Assert.Equal(2, mensagens.Count)
        Assert.Contains("Confirmar?", mensagens(0))
        Assert.Contains("Concluído.", mensagens(1))
        Assert.Matches("REDUCAO Z COO=\d{6} CRZ=\d{6}", File.ReadAllText(impresso))
    End Sub

    <Fact>
    Public Sub SangriaSemValorEhRecusadaEComValorEhImpressaERegistrada()
        Dim impresso = PrepararCaixa()
        Dim serieEcf = "SANG" & Guid.NewGuid().ToString("N").Substring(0, 12)
        MireriaConfig.PAF_ECF_NumeroFabricacao = serieEcf
        MireriaConfig.Modulos_SolicitarSupervisorSangriaSuprimento = False
        Dim tentativas = 0

        Dim mensagens = ComDialogos(Sub()
                                        Using menu As New frmMenuFiscal2
                                            menu.Show()
                                            Application.DoEvents()
                                            menu.btnSangria.PerformClick()
                                        End Using
                                    End Sub,
                                    Sub(janela)
                                        Dim sangria = TryCast(janela, frmSangria_Suprimento)
                                        If sangria Is Nothing Then Return
                                        tentativas += 1
                                        sangria.txtMotivo.Text = "DEPOSITO"
                                        sangria.txtValor.Text = If(tentativas = 1, "", "50,00")
                                        sangria.btnConfirmar.PerformClick()
                                    End Sub)

        Assert.Equal(2, tentativas)
        Assert.Contains("Digite o valor da sangria", Assert.Single(mensagens))
        Assert.Single(Regex.Matches(File.ReadAllText(impresso), "SANGRIA Dinheiro 50[.,]00"))
        Dim lancamento = Consultar("SELECT * FROM A_CAIXA_LANCAMENTOS WHERE SerieECF = @valor", serieEcf).Rows.Cast(Of DataRow)().Single()
        Assert.Equal(50D, CDec(lancamento("ValorSaida")))
        Assert.Equal("ESPÉCIE", lancamento("Tipo"))
        Assert.Equal("SANGRIA: DEPOSITO", lancamento("Historico"))
    End Sub

    ''' <summary>The day's cash sales of a series of this test's own, on the server's database (MySql).</summary>
    <Fact>
    Public Sub CaixaAcimaDoLimiteMostraOAlertaDeSangriaEASangriaOTira()
        PrepararCaixa()
        Dim serieNFCe = MireriaConfig.NFCe_Serie
        MireriaConfig.NFCe_Serie = New Random().Next(5000, 30000)
        MireriaConfig.PAF_ECF_NumeroFabricacao = "ALRT" & Guid.NewGuid().ToString("N").Substring(0, 12)
        MireriaConfig.Modulos_AtivarAlertaSangria = True
        MireriaConfig.Modulos_ValorAlertaSangria = 300
        Informacoes.SistemaOFFLINE = False
        Dim venda As New Pedido With {.DataVenda = Date.Today, .HoraVenda = Now, .NFCe_Serie = MireriaConfig.NFCe_Serie.ToString(), .ValorTotal = 350D, .Observacao = "ALERTA"}
        venda.ID = ControleFactory(Of Pedido).GetServer().Inserir(venda)
        ControleFactory(Of Pagamento).GetServer().Inserir(New Pagamento With {.PedidoID = venda.ID, .DataVenda = Date.Today, .Descricao = "ESPÉCIE", .ValorPago = 350D})
        Try
            Using principal As New frmPrincipal
                principal.Show()
                Application.DoEvents()
                Chamar(principal, "tmrAlertas_Tick", principal, EventArgs.Empty)
                Assert.True(principal.AlertaSangria.Visible)

                ComDialogos(Sub()
                                Using sangria As New frmSangria_Suprimento With {.Tag = "SANGRIA"}
                                    sangria.Show()
                                    sangria.txtValor.Text = "100,00"
                                    sangria.btnConfirmar.PerformClick()
                                End Using
                            End Sub)
                ' As the main window's start reads it: the sangria saved comes back from the database.
                Inicializar.Alerta.AlertaManager.Instance.InicializarValorCaixa()
                Chamar(principal, "tmrAlertas_Tick", principal, EventArgs.Empty)
                Assert.False(principal.AlertaSangria.Visible)
            End Using
        Finally
            MireriaConfig.Modulos_AtivarAlertaSangria = False
            MireriaConfig.NFCe_Serie = serieNFCe
            Inicializar.Alerta.AlertaManager.Instance.AtualizarVenda(-350)
            Inicializar.Alerta.AlertaManager.Instance.AtualizarCaixa(100)
        End Try
    End Sub

    ''' <summary>
    ''' F11's Caixa Parcial for the operator (the filter's choice): the cash of a 12,50 sale paid
    ''' with 20,00 less its change, the unpaid pre-sale left out, the receivable and the gift card
    ''' under their own kinds, all of them in the drawer's cash.
    ''' </summary>
    <Fact>
    Public Sub CaixaParcialDaOTrocoDaEspecieSemAPreVendaECadaLancamentoNoSeuTipo()
        Dim impresso = PrepararCaixa()
        MireriaConfig.Modulos_CaixaParcialImprimir = True
        MireriaConfig.Modulos_CaixaParcialSenhaSupervisor = False
        Dim operador As New Vendedor With {.Nome = "PARCIAL " & Guid.NewGuid().ToString("N").Substring(0, 8)}
        operador.ID = ControleFactory(Of Vendedor).GetLocal().Inserir(operador)
        Sessao.VendedorLogado = operador
        For Each venda In {New Pedido With {.ValorTotal = 12.5D, .Troco = 7.5D, .Pagamentos = New List(Of Pagamento) From {New Pagamento With {.Descricao = "ESPÉCIE", .ValorPago = 20D}}},
                           New Pedido With {.ValorTotal = 35D, .PreVenda = True, .PreVendaNumero = 4321, .Pagamentos = New List(Of Pagamento) From {New Pagamento With {.Descricao = "PRÉ-VENDA", .ValorPago = 35D}}}}
            venda.DataVenda = Date.Today
            venda.UsuarioCaixaCod = operador.ID
            venda.ID = ControleFactory(Of Pedido).GetServer().Inserir(venda)
            For Each pagamento In venda.Pagamentos
                pagamento.PedidoID = venda.ID
                pagamento.DataVenda = Date.Today
                ControleFactory(Of Pagamento).GetServer().Inserir(pagamento)
            Next
        Next
        For Each historico In {"RECEBIMENTO: CLIENTE", "CARTÃO PRESENTE: 84913001"}
            ControleFactory(Of CaixaLancamento).GetServer().Inserir(New CaixaLancamento With {.Tipo = "ESPÉCIE", .Historico = historico, .Data = Date.Today, .ValorEntrada = 10D, .Usuario = operador.ID})
        Next

        Dim mensagens = ComDialogos(Sub()
                                        Using menu As New frmMenuFiscal2
                                            menu.Show()
                                            Application.DoEvents()
                                            menu.btnCaixaParcial.PerformClick()
                                            Aguardar(Function() File.ReadAllText(impresso).Contains("EM CAIXA"), 5)
                                        End Using
                                    End Sub,
                                    Sub(janela)
                                        If TypeOf janela Is Visao.Impressao.FrmCaixaParcialFiltro Then CType(janela, Visao.Impressao.FrmCaixaParcialFiltro).btnOK.PerformClick()
                                    End Sub)

        Assert.Empty(mensagens)
        Dim relatorio = File.ReadAllText(impresso)
        Assert.Matches("ESPÉCIE +12[.,]50", relatorio)
        Assert.DoesNotContain("PRÉ-VENDA", relatorio)
        Assert.Matches("TOTAL VENDAS +12[.,]50", relatorio)
        Assert.Matches("SUPRIMENTOS +0[.,]00", relatorio)
        Assert.Matches("RECEBIMENTO +10[.,]00", relatorio)
        Assert.Matches("CARTÃO PRESENTE +10[.,]00", relatorio)
        Assert.Matches("ESPÉCIE EM CAIXA +32[.,]50", relatorio)
    End Sub

    ''' <summary>
    ''' F11's Permitir Acesso Remoto: the remote-access program fetched over HTTPS from its address (the
    ''' download stand-in, whose certificate the test trusts, and its http:// address as a user may type
    ''' it) through Microsoft.XMLHTTP and ADODB.Stream onto the desktop, and started; one the server
    ''' lacks is reported.
    ''' </summary>
    <Fact>
    Public Sub AcessoRemotoBaixaOProgramaNaAreaDeTrabalhoEOInicia()
        Dim areaDeTrabalho = Path.Combine(Pasta, "desktop-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(areaDeTrabalho)
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", areaDeTrabalho)
        Try
            Using servidor As New AcessoRemotoServer.ServidorAcessoRemoto(StandInHttp.Portas.Livre())
                servidor.Start()
                System.Net.ServicePointManager.ServerCertificateValidationCallback =
                    Function(remetente, certificado, cadeia, erros) certificado.GetCertHashString() = AcessoRemotoServer.ServidorAcessoRemoto.Certificado.GetCertHashString()
                Dim abrir = Function() ComDialogos(Sub()
                                                       Using menu As New frmMenuFiscal2
                                                           menu.Show()
                                                           Application.DoEvents()
                                                           menu.btnAcessoRemoto.PerformClick()
                                                       End Using
                                                   End Sub)
                ' A program the server does not have (404) is reported, and nothing is started.
                MireriaConfig.AcessoRemoto_UrlDownload = servidor.Url & "x"
                Assert.Contains("HTTP 404", Assert.Single(abrir()))
                Assert.False(File.Exists(Path.Combine(areaDeTrabalho, "ACESSO REMOTO.exe")))
                MireriaConfig.AcessoRemoto_UrlDownload = servidor.Url.Replace("https://", "http://")
                Assert.Empty(abrir())
                Assert.Equal(1, servidor.Downloads)
            End Using
        Finally
            Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", Nothing)
            System.Net.ServicePointManager.ServerCertificateValidationCallback = Nothing
        End Try
        Assert.Equal(File.ReadAllBytes(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AcessoRemotoStandIn.exe")),
                     File.ReadAllBytes(Path.Combine(areaDeTrabalho, "ACESSO REMOTO.exe")))
        Dim registro = Path.Combine(areaDeTrabalho, "acesso-remoto.log")
        Aguardar(Function() File.Exists(registro), 10)
        Assert.Contains("acesso remoto iniciado", File.ReadAllText(registro))
    End Sub

End Class
