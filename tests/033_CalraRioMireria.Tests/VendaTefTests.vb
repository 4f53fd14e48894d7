Imports System.IO
Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo
Imports CalraRio.Mireria
Imports CalraRio.Mireria.Fiscal
Imports TefDiscadoHost
Imports TefUtil = CalraRio.Mireria.TEF.Util
Imports ModeloImpressora = Mireria.Configuracao.Fiscal.Modelos.Modelo

''' <summary>
''' The counter sale from the main window's F1 paid by card through the TEF the settings choose by
''' default: with the interactive TEF (TEF_Interativo_Ativado) and the TEF API module (Modulos_TEFApi)
''' both off, as 007's defaults have them, the closing sends each card to the TEF discado manager
''' (frmVendasFecharCartoes, TEF.TEFDiscado), here its stand-in stubs/TefDiscadoHost; the coupon and
''' the TEF receipt go to the ECF's stand-in (stubs/BemaFI32).
''' </summary>
Partial Public Class InicioTests

    ''' <summary>
    ''' The sale of VenderPeloPrincipal (2 x 5.00 and 7.50) paid on the card box and F9; the
    ''' card dialog pays on rede. aberta tells whether the closing stayed open after F9.
    ''' </summary>
    Private Function VenderNoTefPeloPrincipal(cafe As Mercadoria, pao As Mercadoria, rede As String, ByRef aberta As Boolean) As List(Of String)
        Dim ficouAberta = False
        Dim mensagens As List(Of String) = Nothing
        VenderPeloPrincipal(cafe, mensagens, Sub(janela)
                                                 Dim cartoes = TryCast(janela, frmVendasFecharCartoes)
                                                 If cartoes Is Nothing Then Return
                                                 cartoes.cbCartao.SelectedItem = rede
                                                 cartoes.btnPagar.PerformClick()
                                                 If cartoes.DialogResult <> DialogResult.OK Then Tecla(cartoes, Keys.Escape)
                                             End Sub, outra:=pao, fechar:=Sub(fechamento)
                                                                               Pagar(fechamento, "_txtTEF", "17,50")
                                                                               Teclar(fechamento, Keys.F9)
                                                                               ficouAberta = fechamento.Visible AndAlso fechamento.btnFinalizar.Enabled
                                                                           End Sub)
        aberta = ficouAberta
        Return mensagens
    End Function

    ''' <summary>The sale saved with the product in it; Nothing when none was.</summary>
    Private Shared Function VendaDoProduto(mercadoria As Mercadoria) As DataRow
        Return Consultar("SELECT * FROM A_CAIXA_VENDA WHERE ID IN (SELECT PedidoID FROM A_CAIXA_VENDA_ITEM WHERE MercadoriaID = @valor)", mercadoria.ID).Rows.Cast(Of DataRow)().SingleOrDefault()
    End Function

    <Fact>
    Public Sub VendaDoPrincipalNoCartaoAprovadoNoTefSalvaARedeEImprimeOComprovante()
        PrepararVenda()
        PrepararCaixa()
        Dim pasta = Path.Combine(Path.GetTempPath(), "vendatef-" & Guid.NewGuid().ToString("N"))
        PrepararTefDiscado(pasta)
        Dim rede = CartaoPos()
        Dim cafe = SentarMercadoria(5D)
        Dim aberta As Boolean
        Dim mensagens As List(Of String)
        Using gerenciador As New GerenciadorPadrao(MireriaConfig.TEF_TDREQ, MireriaConfig.TEF_TDRESP)
            mensagens = VenderNoTefPeloPrincipal(cafe, SentarMercadoria(7.5D), rede, aberta)

            Assert.Empty(mensagens)
            Assert.False(aberta)
            Dim operacoes = gerenciador.Requisicoes.Select(Function(r) r("000-000")).Where(Function(o) o <> "ATV").ToList()
            Assert.Equal({"CRT", "CNF"}, operacoes)
            Assert.Equal("000000001750", gerenciador.Requisicoes.Single(Function(r) r("000-000") = "CRT")("003-000"))
        End Using
        Dim venda = VendaDoProduto(cafe)
        Assert.Equal(17.5D, CDec(venda("ValorTotal")))
        Dim cartao = PagamentosSalvos(venda).Single()
        Assert.Equal("CARTÃO", cartao("Descricao"))
        Assert.Equal(17.5D, CDec(cartao("ValorPago")))
        Assert.Equal("REDE STAND-IN", cartao("NomeCartao"))
        Dim impresso = File.ReadAllText(Path.Combine(pasta, "ecf.txt"))
        Assert.Matches("CUPOM FECHADO COO=\d{6} CCF=\d{6} TOTAL=17\.50 PAGO=17\.50", impresso)
        ' The TEF receipt, both copies, in the card's linked voucher after the coupon.
        Assert.Matches("VINCULADO CARTAO 17\.50 [\s\S]*VALOR R\$ 17,50[\s\S]*CORTE[\s\S]*VALOR R\$ 17,50[\s\S]*VINCULADO FECHADO", impresso)
    End Sub

    <Fact>
    Public Sub VendaDoPrincipalNoCartaoRecusadoNoTefFicaAbertaSemSalvar()
        PrepararVenda()
        PrepararCaixa()
        PrepararTefDiscado(Path.Combine(Path.GetTempPath(), "vendatef-" & Guid.NewGuid().ToString("N")))
        Dim rede = CartaoPos()
        Dim cafe = SentarMercadoria(5D)
        Dim aberta As Boolean
        Using gerenciador As New GerenciadorPadrao(MireriaConfig.TEF_TDREQ, MireriaConfig.TEF_TDRESP) With {.Cartao = "4111111111111112"}
            Dim mensagens = VenderNoTefPeloPrincipal(cafe, SentarMercadoria(7.5D), rede, aberta)

            ' The operator is told by the card dialog (its caption TEF), the manager's reason in it.
            Assert.Matches("^\s*TRANSACAO NEGADA: CARTAO INVALIDO\s+TEF$", mensagens.Single())
            Assert.True(aberta)
            Assert.Single(gerenciador.Requisicoes.Where(Function(r) r("000-000") = "CRT"))
            Assert.DoesNotContain(gerenciador.Requisicoes, Function(r) r("000-000") = "CNF")
        End Using
        Assert.Null(VendaDoProduto(cafe))
    End Sub

    ''' <summary>
    ''' F1 on the main window with the interactive TEF (SiTef) on: the card typed in its window is
    ''' approved, and the counter sale (no message of its own for the coupon) is saved with the card.
    ''' </summary>
    <Fact>
    Public Sub VendaDoPrincipalNoCartaoAprovadoNoSiTefSalvaOPagamento()
        PrepararVenda()
        Dim impresso = PrepararCaixa()
        PrepararTef()
        Dim cafe = SentarMercadoria(10.5D)
        Dim mensagens As List(Of String)
        Try
            ComJanelas(Function() VenderPeloPrincipal(cafe, mensagens, outra:=SentarMercadoria(4D), fechar:=Sub(fechamento)
                                                                                                         Pagar(fechamento, "_txtTEF", "25,00")
                                                                                                         Teclar(fechamento, Keys.F9)
                                                                                                     End Sub), Digitar({"1", "4111111111111111"}))
        Finally
            DesligarTef()
        End Try

        Assert.Empty(mensagens)
        Dim cartao = PagamentosSalvos(VendaDoProduto(cafe)).Single()
        Assert.Equal("CARTÃO", cartao("Descricao"))
        Assert.Equal(25D, CDec(cartao("ValorPago")))
        Assert.Equal("VISA", cartao("NomeCartao"))
        Assert.False(String.IsNullOrEmpty(cartao("NumeroDocumento").ToString()))
        Dim texto = File.ReadAllText(impresso)
        Assert.Matches("CUPOM FECHADO COO=\d{6} CCF=\d{6} TOTAL=25\.00 PAGO=25\.00", texto)
        Assert.Contains("VALOR R$ 25,00", texto)
    End Sub

    ''' <summary>
    ''' The interactive TEF (SiTef, when the settings turn it on) refusing the card: its window shows
    ''' the refusal and waits for the operator's F4 (Terminal.Sair: the sale tests' own Sair, which
    ''' leaves a field, hides it inside this class); the closing then tells and stays open.
    ''' </summary>
    <Fact>
    Public Sub CartaoNoTefInterativoRecusadoDeixaOFechamentoAberto()
        PrepararCaixa()
        PrepararTef()
        Dim pedido = PedidoDeDoisItens()
        Dim abertas As List(Of String) = Nothing

        Try
            Using frm = Abrir(pedido)
                Pagar(frm, "_txtTEF", "17,50")
                abertas = ComJanelas(Function() Janelas(Sub() Teclar(frm, Keys.F9)),
                                     Digitar({"1", "4111111111111112"}, Sub(janela)
                                                                            If Controle(Of Label)(janela, "lbMenu").Text = "negada pelo autorizador" Then Terminal.Sair(janela)
                                                                        End Sub))
                Assert.NotEqual(DialogResult.OK, frm.DialogResult)
                Assert.True(frm.btnFinalizar.Enabled)
            End Using
        Finally
            DesligarTef()
            ECF.GetInstancia().CancelarCupom()
        End Try

        Assert.Equal({"Aviso: Transação não aprovada."}, abertas)
        Assert.Null(VendaSalva(pedido))
    End Sub

    ''' <summary>
    ''' PayGo (the interactive TEF of that type) refusing the card: its window shows the refusal and is
    ''' answered OK; the closing then tells and stays open.
    ''' </summary>
    <Fact>
    Public Sub CartaoRecusadoNoPayGoDeixaOFechamentoAberto()
        PrepararCaixa()
        PrepararTef()
        MireriaConfig.TEF_InterativoTipo = "PAYGO"
        MireriaConfig.TEF_PaygoPdc = "123456"
        Environment.SetEnvironmentVariable("PGWEBLIB_NEGAR", "1")
        Dim pedido = PedidoDeDoisItens()
        Dim recusa As String = Nothing
        Dim abertas As List(Of String) = Nothing

        Try
            Using frm = Abrir(pedido)
                Pagar(frm, "_txtTEF", "17,50")
                abertas = Janelas(Sub() Teclar(frm, Keys.F9),
                                  Function(janela)
                                      If TypeOf janela Is Global.Mireria.TEF.TEFs.Paygoweb.CustomClasses.FrmMenu Then
                                          Dim opcoes = Controle(Of ListBox)(janela, "lstOpcoes")
                                          opcoes.SelectedIndex = opcoes.Items.IndexOf("CREDITO")
                                          Controle(Of Button)(janela, "btnOk").PerformClick()
                                      ElseIf TypeOf janela Is Global.Mireria.Api.TEF.TEFs.Paygoweb.Visao.FrmPaygoweb Then
                                          Dim ok = Controle(Of Button)(janela, "btnOk")
                                          If ok.Visible Then
                                              recusa = Controle(Of Label)(janela, "lbResponse").Text
                                              ok.PerformClick()
                                          End If
                                      Else
                                          Return False
                                      End If
                                      Return True
                                  End Function)
                Assert.True(frm.btnFinalizar.Enabled)
            End Using
        Finally
            Environment.SetEnvironmentVariable("PGWEBLIB_NEGAR", Nothing)
            DesligarTef()
            ECF.GetInstancia().CancelarCupom()
        End Try

        Assert.StartsWith("TRANSACAO NAO AUTORIZADA", recusa)
        Assert.Equal({"Aviso: Transação não aprovada."}, abertas)
        Assert.Null(VendaSalva(pedido))
    End Sub

    ''' <summary>
    ''' A cash sale closed with the TEF API module on (TEFGenerico's closing without a card) while the
    ''' printer does not answer, each question (try the printer again?) answered: No ends the closing
    ''' at the first one, the sale unsaved; Yes, the printer back, goes on and saves it. FiscNet starts
    ''' the closing (no discount) without the printer, so there its first payment fails.
    ''' </summary>
    <Theory>
    <InlineData(ModeloImpressora.BEMATECH, False)>
    <InlineData(ModeloImpressora.FISCNET, True)>
    Public Sub ImpressoraSemRespostaNoFechamentoSemCartao(modelo As ModeloImpressora, tentarDeNovo As Boolean)
        PrepararCaixa()
        PrepararTef()
        MireriaConfig.TEF_PortaImpressora = "EMUL"
        MireriaConfig.TEF_ModeloImpressora = modelo
        ECF.SetInstancia()
        Dim pedido = PedidoDeDoisItens()
        Dim perguntas = 0
        Try
            Janelas(Sub()
                        Using frm = Abrir(pedido)
                            Pagar(frm, "_txtDINHEIRO", "20")
                            Environment.SetEnvironmentVariable("ECF_STANDIN_DESLIGADA", "1")
                            Teclar(frm, Keys.F9)
                        End Using
                    End Sub,
                    Function(janela)
                        Dim texto = janela.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)?.GetValue(janela)
                        If Not $"{texto}".StartsWith("Impressora não responde") Then Return False
                        perguntas += 1
                        If tentarDeNovo Then Environment.SetEnvironmentVariable("ECF_STANDIN_DESLIGADA", Nothing)
                        janela.DialogResult = If(tentarDeNovo, DialogResult.Yes, DialogResult.No)
                        Return True
                    End Function)
        Finally
            Environment.SetEnvironmentVariable("ECF_STANDIN_DESLIGADA", Nothing)
            DesligarTef()
            If ECF.GetInstancia().VerificarStatusCupomFiscalAberto() Then ECF.GetInstancia().CancelarCupom()
            MireriaConfig.TEF_ModeloImpressora = ModeloImpressora.BEMATECH
            ECF.SetInstancia()
        End Try

        Assert.Equal(1, perguntas)
        Assert.Equal(tentarDeNovo, VendaSalva(pedido) IsNot Nothing)
    End Sub

End Class
