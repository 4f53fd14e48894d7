Imports System.IO
Imports Mireria.Configuracao
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria
Imports CalraRio.Mireria.Util
Imports Fabricante = SAT.Api.Controller.Enum_SAT_Fabricantes

''' <summary>
''' The SAT on the other makers' libraries (stubs/SATDevice, built under each name 023's adapters
''' load) and the MF-e (Ceará, MFE_GERAL): its card payment on a registered POS goes through the MF-e
''' integrator program's stand-in (stubs/MFeFolder) on the SAT's input and output folders.
''' </summary>
Partial Public Class InicioTests

    ''' <summary>The CF-e the SAT returned for the sale, saved under the run's folder (sat).</summary>
    Private Shared Function CFeSalvo(venda As Pedido) As String
        Return Directory.GetFiles(Path.Combine(Pasta, "sat"), "AD" & venda.Chave.Replace("CFe", "") & ".xml", SearchOption.AllDirectories).Single()
    End Function

    ''' <summary>
    ''' The SAT on the MF-e (MFE_GERAL), its integrator's folders under the run's; the operator's store
    ''' in Ceará with the validator key, an acquirer with its request key and a POS of it. Answers the POS.
    ''' </summary>
    Private Shared Function LigarMFe(chaveValidador As String) As IntegrarLojasMFePOS
        LigarSat("00000000")
        MireriaConfig.SAT_Fabricante = Fabricante.MFE_GERAL
        MireriaConfig.SAT_DiretorioSalvamentoArquivosInput = Path.Combine(Pasta, "mfe", "input")
        MireriaConfig.SAT_DiretorioSalvamentoArquivosOutput = Path.Combine(Pasta, "mfe", "output")
        MireriaConfig.TEF_FormaVinculadaTEFOFF = "CARTAO"
        LogarOperador()
        Sessao.EmpresaLogada.UF = "CE"
        Sessao.EmpresaLogada.MFEChaveValidador = chaveValidador
        Dim conexao = StringConexaoFactory.GetDefaultStringConnectionLocal
        Call New ControleIntegrarLojasMFeAdquirente(conexao).Inserir(New IntegrarLojasMFeAdquirente With {
            .idLoja = Sessao.EmpresaLogada.ID, .idAdquirente = 7, .AdquirenteDescricao = "REDE", .ChaveRequisicao = Guid.NewGuid().ToString()})
        Dim pos As New IntegrarLojasMFePOS With {.idLoja = CStr(Sessao.EmpresaLogada.ID), .idAdquirente = "7", .Descricao = "POS DO CAIXA", .Serial = "SN" & Guid.NewGuid().ToString("N").Substring(0, 10)}
        Call New ControleIntegrarLojasMFePOS(conexao).Inserir(pos)
        Return pos
    End Function

    ''' <summary>The whole rest of the sale on the POS line with the card given, then its line's POS button.</summary>
    Private Shared Sub PagarNoPos(frm As frmVendasCaixaFechamento, bandeira As String)
        Caixa(Of TextBox)(frm, "_txtPOS").Text = frm.lbValorRestanteValor.Text
        frm.cbCartaoPOS.SelectedItem = bandeira
        Chamar(frm, "txtKeyUp", frm.cbCartaoPOS, New KeyEventArgs(Keys.Enter))
        frm.dgvPagamento.CurrentCell = frm.dgvPagamento.Rows(0).Cells("ID")
        Chamar(frm, "dgvPagamento_CellContentClick", frm.dgvPagamento, New DataGridViewCellEventArgs(frm.dgvPagamento.Columns("btnPos").Index, 0))
    End Sub

    <Fact>
    Public Sub ComSatTancaAVendaDoF1SalvaOCFe()
        PrepararVenda()
        PrepararCaixa()
        Dim mercadoria = SentarMercadoria(10D)
        LigarSat("00000000")
        MireriaConfig.SAT_Fabricante = Fabricante.TANCA
        Fiscal.ECF.SetInstancia()
        Dim mensagens As List(Of String) = Nothing
        Try
            Dim venda = VenderPeloPrincipal(mercadoria, mensagens)
            Assert.Empty(mensagens)
            Assert.Contains("<vCFe>30.00</vCFe>", File.ReadAllText(CFeSalvo(venda)))
        Finally
            MireriaConfig.SAT_Ativado = False
            Fiscal.ECF.SetInstancia()
        End Try
    End Sub

    <Fact>
    Public Sub NoMFeOCartaoPagoNoPosLevaAAutorizacaoDoPosESalvaOCFe()
        PrepararVenda()
        PrepararCaixa()
        Dim mercadoria = SentarMercadoria(10D)
        Dim pos = LigarMFe(Guid.NewGuid().ToString())
        Dim bandeira = CartaoPos()
        Fiscal.ECF.SetInstancia()
        Dim mensagens As List(Of String) = Nothing
        Dim antesDoCartao As String = Nothing
        Try
            Using integrador As New MFeFolder.IntegradorPastas(MireriaConfig.SAT_DiretorioSalvamentoArquivosInput, MireriaConfig.SAT_DiretorioSalvamentoArquivosOutput, Nothing)
                integrador.Start()
                Dim venda = VenderPeloPrincipal(mercadoria, mensagens,
                                                Sub(janela)
                                                    If TypeOf janela IsNot frmVendasCaixaFechamentoMFePOS Then Return
                                                    ' Asked before the customer's card is on the POS, then once it has paid.
                                                    Dim solicitar = DirectCast(janela, frmVendasCaixaFechamentoMFePOS).btnSolicitar
                                                    solicitar.PerformClick()
                                                    antesDoCartao = DirectCast(janela, frmVendasCaixaFechamentoMFePOS).lbSituacao.Text
                                                    integrador.PassarCartao(pos.Serial, "REDE", "VISA", "4111111111111234")
                                                    solicitar.PerformClick()
                                                End Sub,
                                                fechar:=Sub(frm)
                                                            PagarNoPos(frm, bandeira)
                                                            Teclar(frm, Keys.F9)
                                                        End Sub)
                Assert.Empty(mensagens)
                Assert.StartsWith("Aguardando o pagamento no POS", antesDoCartao)
                Dim cartao = PagamentosSalvos(VendaDoProduto(mercadoria)).Single()
                Assert.Equal(30D, CDec(cartao("ValorPago")))
                Assert.Matches("^\d{6}$", CStr(cartao("MFeCodigoAutorizacaoAdquirente")))
                Assert.Equal(cartao("MFeCodigoAutorizacaoAdquirente"), cartao("NumeroDocumento"))
                Assert.Equal("REDE", cartao("MFeInstituicaoFinanceira"))
                Assert.Equal("VISA", cartao("MFeBandeiraCartao"))
                Assert.True(File.Exists(CFeSalvo(venda)))
            End Using
        Finally
            MireriaConfig.SAT_Ativado = False
            Fiscal.ECF.SetInstancia()
        End Try
    End Sub

    <Fact>
    Public Sub PagamentoNoPosComChaveDoValidadorSemOs36CaracteresERecusado()
        PrepararCaixa()
        Dim pedido = PedidoDeDoisItens()
        LigarMFe("CHAVE-CURTA")
        Dim bandeira = CartaoPos()
        Dim pagamento As Pagamento = Nothing
        Try
            Dim mensagens = ComDialogos(Sub()
                                            Using frm = Abrir(pedido)
                                                PagarNoPos(frm, bandeira)
                                                pagamento = CType(frm.dgvPagamento.Rows(0).DataBoundItem, Pagamento)
                                            End Using
                                        End Sub,
                                        Sub(janela)
                                            If TypeOf janela IsNot frmVendasCaixaFechamentoMFePOS Then Return
                                            DirectCast(janela, frmVendasCaixaFechamentoMFePOS).btnSolicitar.PerformClick()
                                            janela.Close()
                                        End Sub)
            Assert.Contains(mensagens, Function(m) m.Contains("Chave Acesso Validador deve possuir 36 caracteres"))
            Assert.Null(pagamento.MFeCodigoNSUSefaz)
        Finally
            MireriaConfig.SAT_Ativado = False
            Fiscal.ECF.GetInstancia().CancelarCupom()
        End Try
    End Sub

End Class
