Imports System.IO
Imports Mireria.Configuracao
Imports Mireria.DataManager.Driver
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria

''' <summary>
''' The closing with the SAT on: the CF-e issued through 023 on the SAT device's stand-in
''' (stubs/SATDevice, the emulator's SAT.dll), its receipt (025) printed on the cups-pdf queue;
''' and a credit voucher of the client redeemed in the closing.
''' </summary>
Partial Public Class InicioTests

    ''' <summary>The SAT on, the emulator's stand-in with the activation code given; the CF-e files under the run's folder (sat), the receipt on the cups queue.</summary>
    Private Shared Sub LigarSat(codigoAtivacao As String)
        MireriaConfig.SAT_Ativado = True
        MireriaConfig.SAT_Fabricante = Global.SAT.Api.Controller.Enum_SAT_Fabricantes.EMULADOR
        MireriaConfig.SAT_CodigoAtivacao = codigoAtivacao
        MireriaConfig.SAT_DiretorioSalvamentoArquivos = Path.Combine(Pasta, "sat")
        MireriaConfig.SAT_CNPJ = "11222333000181"
        MireriaConfig.SAT_InscricaoEstadual = "111111111111"
        MireriaConfig.SAT_NumeroCaixa = "1"
        MireriaConfig.SAT_AssinaturaAplicativo = "SGR-SAT SISTEMA DE GESTAO E RETAGUARDA DO SAT"
        MireriaConfig.NFCe_Impressora = "PDF"
        ' 039's backup of the CF-e's XML: nothing listens there, so the XML stays in its local queue.
        Global.XmlAzureBackup.XmlAzureBackup.AZURE_SERVIDOR = "http://127.0.0.1:" & StandInHttp.Portas.Livre() & "/"
    End Sub

    <Fact>
    Public Sub ComSatAVendaEmiteOCFeEImprimeOCupom()
        PrepararCaixa()
        Dim pedido = PedidoDeDoisItens()
        ' First an activation code the device refuses.
        LigarSat("99999999")
        Dim antes = PdfsNaFila()
        Dim resultado As DialogResult

        Dim abertas As List(Of String)
        Try
            abertas = Janelas(Sub()
                                  Using frm = Abrir(pedido)
                                      Pagar(frm, "_txtDINHEIRO", "20")
                                      Teclar(frm, Keys.F9)
                                      ' Refused: the closing stays open, nothing saved; F9 again once the code is right.
                                      Assert.Null(VendaSalva(pedido))
                                      Assert.NotEqual(DialogResult.OK, frm.DialogResult)
                                      MireriaConfig.SAT_CodigoAtivacao = "00000000"
                                      Teclar(frm, Keys.F9)
                                      resultado = frm.DialogResult
                                  End Using
                              End Sub)
        Finally
            MireriaConfig.SAT_Ativado = False
            Fiscal.ECF.GetInstancia().CancelarCupom()
        End Try

        Assert.Equal({"Aviso: O SAT recusou a venda: Codigo de ativacao invalido"}, abertas)
        Assert.Equal(DialogResult.OK, resultado)
        Dim venda = VendaSalva(pedido)
        Assert.Matches("^CFe\d{44}$", CStr(venda("Chave")))
        Assert.Equal(CStr(venda("Chave")).Substring(34, 6), CStr(venda("NumeroCupomFiscal")).PadLeft(6, "0"c))
        Assert.NotEqual(0, NovosPdfs(antes))
    End Sub

    <Fact>
    Public Sub CFeDaVendaLevaOCfopDaMercadoria()
        PrepararVenda()
        PrepararCaixa()
        Dim mercadoria = SentarMercadoria(10D)
        mercadoria.NFCe_CFOP = 5102
        mercadoria.NCM = "21069090"
        ControleFactory(Of Mercadoria).GetLocal.Atualizar(mercadoria)
        LigarSat("00000000")
        Fiscal.ECF.SetInstancia()
        Dim mensagens As List(Of String) = Nothing
        Try
            Dim venda = VenderPeloPrincipal(mercadoria, mensagens)
            Assert.Empty(mensagens)
            Dim cfe = Directory.GetFiles(Path.Combine(Pasta, "sat"), "AD" & venda.Chave.Replace("CFe", "") & ".xml", SearchOption.AllDirectories).Single()
            Dim cfops = Text.RegularExpressions.Regex.Matches(File.ReadAllText(cfe), "<CFOP>(\d+)</CFOP>").Cast(Of Text.RegularExpressions.Match)().Select(Function(m) m.Groups(1).Value)
            Assert.Equal({"5102", "5102"}, cfops)
        Finally
            MireriaConfig.SAT_Ativado = False
            Fiscal.ECF.SetInstancia()
        End Try
    End Sub

    <Fact>
    Public Sub ValeDoClienteResgatadoNoFechamentoFicaBaixado()
        PrepararCaixa()
        Global.Mireria.DataManager.MemoryCaching.CachingProvider(Of FormaPagamento).GetItem().Add(
            New FormaPagamento With {.ID = 3, .Descricao = "VALE", .PDV_DescricaoPagamento = "VALE", .PDV_ValeUtilizar = True, .PDV_Exibir = True, .Ordem = 3, .NFCe_tPag = "99"})
        ' The vouchers are in the server database (with MySQL as the local one, the file ServidorEndereco names).
        MireriaConfig.ServidorEndereco = Path.Combine(Pasta, "servidor.sdf")
        GenericDriver.Criar(StringConexaoFactory.GetDefaultStringConnectionRemoto()).CreateOrUpdateTableFromModel("A_CAIXA_CREDITO_CLIENTE", GetType(CreditoCliente), 90, 0)
        Dim creditos = ControleFactory(Of CreditoCliente).GetServer()
        ' The voucher's number of its own (the file's table has no identity column).
        Dim vale As New CreditoCliente With {.ID = New Random().Next(1000, Integer.MaxValue), .Valor = 10D, .CodigoCliente = 77, .NomeCliente = "CLIENTE DO VALE", .Lancamento_DataHora = Date.Now}
        creditos.Inserir(vale, True)
        Dim pagamentos = PagamentosSalvos(FecharComCreditoBaixado("_txtVALE", CStr(vale.ID)))
        Assert.Equal(10D, CDec(pagamentos.Single(Function(p) CStr(p("Descricao")) = "VALE")("ValorPago")))
        Dim baixado = creditos.BuscarById(vale.ID)
        Assert.NotEqual(Date.MinValue, baixado.Baixa_DataHora)
        Assert.Equal("CAIXA", baixado.Baixa_Usuario)
    End Sub

End Class
