Imports System.IO
Imports System.Reflection
Imports Mireria.Configuracao
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria
Imports CalraRio.Mireria.Fiscal
Imports CalraRio.Mireria.Util

''' <summary>
''' The counter sale with NFC-e on, from the main window's F1 to the note: the sale screen, the
''' closing, 003's send dialog against the SEFAZ stand-in (stubs/Sefaz, reached as 003's tests reach
''' it: 016's SefazUrlBase, Webservice.UrlSefazTeste, the NFC-e addresses from stubs/ConsultaUrlNfce,
''' 016's test certificate), the DANFE on the cups queue "PDF" (~/PDF).
''' </summary>
Partial Public Class InicioTests

    Private Const CnpjNFCe As String = "12345678000195"
    ''' <summary>039's backup service and the telemetry: a port that refuses, kept for the whole run (as in 003's tests).</summary>
    Private Shared ReadOnly Fechada As New StandInHttp.PortaFechada()

    ''' <summary>The till of PrepararVenda/PrepararCaixa with NFC-e on, its store the note's issuer; the SEFAZ stand-in that answers.</summary>
    Private Function PrepararNFCe() As Sefaz.SefazServer
        PrepararVenda()
        PrepararCaixa()
        XmlAzureBackup.XmlAzureBackup.AZURE_SERVIDOR = Fechada.Url & "/"
        Microsoft.ApplicationInsights.Extensibility.TelemetryConfiguration.Active.TelemetryChannel.EndpointAddress = Fechada.Url & "/v2/track"
        Dim sefaz As New Sefaz.SefazServer(StandInHttp.Portas.Livre())
        sefaz.Start()
        Dim configuracoes = GetType(NFeManager.API.Controllers.CertificadoController).Assembly.GetType("NFeManager.API.My.MySettings")
        configuracoes.GetProperty("SefazUrlBase").SetValue(configuracoes.GetProperty("Default", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(Nothing), sefaz.Url)
        Global.ApiFiscalNFeManager.Webservice.UrlSefazTeste = sefaz.Url
        Using urls As New ConsultaUrlNfce.ServidorUrlsNfce(StandInHttp.Portas.Livre())
            urls.Start()
            Alrarel.ConsultaUrlNfce.Api.Consultar.UrlWebService = urls.Url
            Global.ApiFiscalNFeManager.Emissao.Core.AtualizarUrls()
        End Using
        MireriaConfig.NFCe_Ativado = True
        MireriaConfig.NFCe_IsCertificateCloud = True
        MireriaConfig.NFCe_CertificateCloudClientId = ""
        Dim certificado = File.ReadAllBytes(Path.Combine(Informacoes.PastaExecutavel(), "Data", "teste-a1.pfx"))
        MireriaConfig.NFCe_CertificadoArquivo = Convert.ToBase64String(certificado)
        MireriaConfig.NFCe_CertificadoSenha = "teste"
        MireriaConfig.NFCe_X509CertificadoValidade = New Security.Cryptography.X509Certificates.X509Certificate2(certificado, "teste").NotAfter
        MireriaConfig.NFCe_TipoAmbiente = 2
        MireriaConfig.NFCe_TipoEmissao = 1
        MireriaConfig.NFCe_UF = "RS"
        MireriaConfig.NFCe_CNPJ = CnpjNFCe
        MireriaConfig.NFCe_CSC = "CSC0000000000001"
        MireriaConfig.NFCe_OrdemCSC = "000001"
        MireriaConfig.NFCe_Serie = 1
        If MireriaConfig.NFCe_Numero = 0 Then MireriaConfig.NFCe_Numero = 1
        MireriaConfig.NFCe_PastaCNPJ = Path.Combine(Pasta, "xml")
        MireriaConfig.NFCe_TestarConexaoInternet = False
        MireriaConfig.NFCe_TimeoutProcessamento = 20
        MireriaConfig.NFCe_Imprimir_Bobina_58mm = True
        MireriaConfig.NFCe_Impressora = "PDF"
        MireriaConfig.Impressoes_ComprovanteVendaTipoGeracao = Enuns.Impressoes_ComprovanteVendaTipoGeracao.IMPRIMIR
        ECF.SetInstancia()
        Dim conexao = StringConexaoFactory.GetDefaultStringConnectionLocal
        Dim clientes As New ControleCliente(conexao)
        Dim parametros As New ControleNFCeParametros(conexao)
        If parametros.BuscarTodos().Count = 0 Then parametros.Inserir(New NFCeParametros With {.NumeroBaseEmissao = 1})
        If clientes.BuscarById(1) Is Nothing Then clientes.Inserir(New Cliente With {.ID = 1, .RazaoSocial = "CONSUMIDOR", .NomeFantasia = "CONSUMIDOR"}, True)
        Dim loja As New Empresa With {.Nome = "LOJA " & Guid.NewGuid().ToString("N").Substring(0, 8), .CNPJ = CnpjNFCe, .RazaoSocial = "EMPRESA TESTE",
            .Endereco = "RUA A", .Numero = "1", .Bairro = "CENTRO", .Cidade = "PORTO ALEGRE", .CodigoCidade = 4314902, .UF = "RS", .CEP = "90000-000",
            .IE = "096/0000000", .Fone = "5133330000", .RegimeTributario = 3}
        loja.ID = New ControleEmpresa(conexao).Inserir(loja)
        Sessao.EmpresaLogada = loja
        Return sefaz
    End Function

    ''' <summary>Stops the stand-in and 019's backup timer (a send under way at unload hangs Mono), and turns NFC-e off.</summary>
    Private Shared Sub EncerrarNFCe(sefaz As Sefaz.SefazServer)
        PararBackupXml()
        sefaz.Dispose()
        MireriaConfig.NFCe_Ativado = False
        ECF.SetInstancia()
    End Sub

    ''' <summary>
    ''' F1 on the main window; the sale screen gets the product twice (2 + 1; with outra, 2 + 1 of
    ''' that one), or what vender gives it, and is closed (F3); the closing is paid by fechar (100,00
    ''' in cash, F9). With leitura, the scanner types that code on the main window instead, and Enter
    ''' on the empty code closes the sale it opens. responder answers the other windows (the CPF
    ''' question, the card dialog, the pumps' list) first; the sale screen and the closing wait for
    ''' those they open first; the TEF's own windows are left to ComJanelas. A closing or sale left
    ''' open is left as the operator leaves it (Voltar, then F10). Answers the sale saved (found by its
    ''' product; with no product given, vender sells), Nothing when none was; with NFC-e or SAT on, fails
    ''' when no DANFE reached ~/PDF.
    ''' </summary>
    Private Function VenderPeloPrincipal(mercadoria As Mercadoria, ByRef mensagens As List(Of String), Optional responder As Action(Of Form) = Nothing, Optional leitura As String = Nothing,
                                         Optional outra As Mercadoria = Nothing, Optional vender As Action(Of frmVendasCaixa) = Nothing, Optional fechar As Action(Of frmVendasCaixaFechamento) = Nothing) As Pedido
        Dim pdfs = PdfsNaFila()
        Using principal As New frmPrincipal
            Dim vistas As New Dictionary(Of Form, Date)
            mensagens = ComDialogos(Sub()
                                        principal.Show()
                                        Application.DoEvents()
                                        If leitura Is Nothing Then
                                            Tecla(principal, Keys.F1)
                                        Else
                                            For Each digito In leitura
                                                GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(principal, {New KeyPressEventArgs(digito)})
                                            Next
                                            Tecla(principal, Keys.Enter)
                                        End If
                                    End Sub,
                                    Sub(janela)
                                        If TypeOf janela Is frmPrincipal OrElse janela.GetType().Assembly Is GetType(TEFApi.ITEF).Assembly Then Return
                                        If vistas.ContainsKey(janela) Then
                                            ' A window still open once answered (an error kept it) is closed, so that the test fails instead of waiting;
                                            ' 003's send dialog is given the minute its own tests give it.
                                            If TypeOf janela Is Global.ApiFiscalNFeManager.FormIteracaoServico Then
                                                If Date.Now < vistas(janela).AddMinutes(1) Then Return
                                                GetType(Global.ApiFiscalNFeManager.FormIteracaoServico).GetField("buttonClose", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(janela, True)
                                            End If
                                            janela.Close()
                                            Return
                                        End If
                                        ' The sale screen and the closing are answered once the windows they open first are.
                                        If (TypeOf janela Is frmVendasCaixa OrElse TypeOf janela Is frmVendasCaixaFechamento) AndAlso Application.OpenForms.Cast(Of Form)().Any(Function(f) f.Visible AndAlso f.Modal AndAlso f IsNot janela AndAlso TypeOf f IsNot frmVendasCaixa) Then Return
                                        vistas(janela) = Date.Now
                                        If responder IsNot Nothing Then responder(janela)
                                        If TypeOf janela Is frmVendasCaixa Then
                                            Dim caixa = DirectCast(janela, frmVendasCaixa)
                                            If leitura IsNot Nothing Then
                                                DigitarCodigo(caixa, "")
                                            ElseIf vender IsNot Nothing Then
                                                vender(caixa)
                                            Else
                                                DigitarCodigo(caixa, "2*" & mercadoria.ID)
                                                DigitarCodigo(caixa, CStr(If(outra, mercadoria).ID))
                                            End If
                                            If caixa.Visible AndAlso leitura Is Nothing Then Tecla(caixa, Keys.F3)
                                            If caixa.Visible Then Tecla(caixa, Keys.F10)
                                        ElseIf TypeOf janela Is frmVendasCaixaFechamento Then
                                            Dim fechamento = DirectCast(janela, frmVendasCaixaFechamento)
                                            If fechar IsNot Nothing Then
                                                fechar(fechamento)
                                            Else
                                                Pagar(fechamento, "_txtDINHEIRO", "100")
                                                Teclar(fechamento, Keys.F9)
                                            End If
                                            If fechamento.Visible Then fechamento.btnVoltar.PerformClick()
                                        End If
                                    End Sub)
        End Using
        Dim salva = If(mercadoria Is Nothing, Nothing, VendaDoProduto(mercadoria))
        Dim venda = If(salva Is Nothing, Nothing, ControleFactory(Of Pedido).GetLocal().BuscarById(CInt(salva("ID"))))
        If MireriaConfig.NFCe_Ativado OrElse MireriaConfig.SAT_Ativado Then Assert.True(NovosPdfs(pdfs) > 0, "no DANFE reached the queue")
        Return venda
    End Function

    <Fact>
    Public Sub VendaDoPrincipalEmDinheiroSaiComNFCeAutorizadaEDanfeImpressa()
        Dim sefaz = PrepararNFCe()
        Dim mercadoria = SentarMercadoria(10D)
        Dim mensagens As List(Of String) = Nothing
        Dim numero = MireriaConfig.NFCe_Numero
        Try
            Dim venda = VenderPeloPrincipal(mercadoria, mensagens)

            Assert.Empty(mensagens)
            Assert.NotNull(venda)
            Assert.Equal("100", venda.NFCe_cStat)
            Assert.Equal(30D, venda.ValorTotal)
            Assert.Equal(numero, venda.NFCe_NRO)
            Assert.Equal(44, venda.NFCe_Chave.Length)
            Assert.Equal(2, venda.NFCe_XML.Split({"<det "}, StringSplitOptions.None).Length - 1)
            Assert.Equal(numero + 1, MireriaConfig.NFCe_Numero)
        Finally
            EncerrarNFCe(sefaz)
        End Try
    End Sub

    <Fact>
    Public Sub CpfPedidoNoFechamentoVaiAoDestinatarioDaNFCe()
        Dim sefaz = PrepararNFCe()
        MireriaConfig.DesejaInformarCPF = True
        Dim mercadoria = SentarMercadoria(10D)
        Dim mensagens As List(Of String) = Nothing
        Try
            Dim venda = VenderPeloPrincipal(mercadoria, mensagens,
                                            Sub(janela)
                                                If TypeOf janela Is Visao.Principal.frmMessageBox Then
                                                    DirectCast(janela, Visao.Principal.frmMessageBox).btnSim.PerformClick()
                                                ElseIf TypeOf janela Is frmClienteCGCValidate Then
                                                    Dim cpf = DirectCast(janela, frmClienteCGCValidate)
                                                    cpf.TextBox1.Text = "529.982.247-25"
                                                    Clicar(cpf.btnAvancar)
                                                End If
                                            End Sub)

            Assert.Empty(mensagens)
            Assert.Equal("100", venda.NFCe_cStat)
            Assert.Contains("<dest><CPF>52998224725</CPF>", venda.NFCe_XML)
            Assert.Equal("52998224725", venda.NFCe_Documento)
            Assert.Equal("52998224725", venda.CNPJ_CPF)
        Finally
            MireriaConfig.DesejaInformarCPF = False
            EncerrarNFCe(sefaz)
        End Try
    End Sub

End Class

''' <summary>The test assembly's entry point (empty): see InicioTests' Shared Sub New.</summary>
Public Module Programa
    Public Sub Main()
    End Sub
End Module
