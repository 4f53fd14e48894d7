Imports Mireria.DataManager.ModeloTEF
Imports TEFApi
Imports TEFApi.DLL.Configuracao
Imports TEFApi.Scope.Configuracao
Imports TEFApi.Util.Backup

''' <summary>SiTef and Scope: the interactive windows driven through the client libraries' stand-ins.</summary>
Public Class SiTefScopeTests

    Shared Sub New()
        AbrirTela()
    End Sub

    Public Sub New()
        BackupWrapper.Pasta = Path.Combine(PastaTemporaria(), "backup")
    End Sub

    Private Shared Function ConfigSiTef(Optional loja As String = "00000001") As DLLApiConfig
        Return New DLLApiConfig("127.0.0.1", loja, "SE000001", False, "1234", "", "", Nothing, "")
    End Function

    ''' <summary>Answers with responder for ten seconds, then presses F4 (cancels a session still running, then leaves).</summary>
    Private Shared Function DezSegundos(responder As Action(Of Form)) As Action(Of Form)
        Dim limite = Now.AddSeconds(10)
        Return Sub(janela) If Now < limite Then responder(janela) Else Sair(janela)
    End Function

    <Fact>
    Public Sub VendaNoSiTefAprovadaComBandeiraRedeEComprovante()
        Dim api As New Api(ConfigSiTef(), New Point(0, 0))

        Dim venda = ComJanelas(Function() api.Autorizar(25D, "000777"), Digitar({"1", "4111111111111111"}))

        Assert.NotNull(venda)
        Assert.Equal("0", venda.Status)
        Assert.Equal(25D, venda.Valor)
        Assert.Equal("000777", venda.NumeroCupom)
        Assert.Equal("VISA", venda.Bandeira)
        Assert.Equal("Redecard", venda.Rede)
        Assert.Equal("00005", venda.RedeOrigem)
        Assert.False(String.IsNullOrEmpty(venda.CodigoAutorizacao))
        Assert.Contains("VALOR R$ 25,00", venda.ViaCliente.Cast(Of String)())
        Assert.Contains("NSU: " & venda.NSU & " AUT: " & venda.CodigoAutorizacao, venda.ViaEstabelecimento.Cast(Of String)())
        ' Saved before the session and pending until confirmed.
        Assert.True(api.ExistemTransacoesPendentes())
        Assert.True(api.Confirmar(venda))
        Assert.False(api.ExistemTransacoesPendentes())
    End Sub

    <Fact>
    Public Sub CartaoRecusadoNoSiTefMostraANegativaENaoDevolveTransacao()
        Dim api As New Api(ConfigSiTef(), New Point(0, 0))
        Dim mensagem As String = Nothing

        Dim venda = ComJanelas(Function() api.Autorizar(10D),
                               Digitar({"1", "4111111111111112"}, Sub(janela)
                                                                      Dim menu = Controle(Of Label)(janela, "lbMenu").Text
                                                                      If menu = "negada pelo autorizador" Then
                                                                          mensagem = menu
                                                                          Sair(janela)
                                                                      End If
                                                                  End Sub))

        Assert.Null(venda)
        Assert.Equal("negada pelo autorizador", mensagem)
    End Sub

    <Fact>
    Public Sub VendaNoSiTefComONumeroDoChequeDigitado()
        Dim api As New Api(ConfigSiTef(), New Point(0, 0))

        Dim venda = ComJanelas(Function() api.Autorizar(20D), DezSegundos(Digitar({"3", "123456"})))

        Assert.NotNull(venda)
        Assert.Contains("CARTAO ****3456", venda.ViaCliente.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub PixNoSiTefMostraOQrCodeEOFechaDepoisDoPagamento()
        Dim api As New Api(ConfigSiTef(), New Point(0, 0))
        Dim valorNoQrCode As String = Nothing
        Dim pagar = Digitar({"1"})

        Dim venda = ComJanelas(Function() api.Autorizar(15D, "", frmInterativo.TipoOperacao.Pix),
                               DezSegundos(Sub(janela) If TypeOf janela Is frmCarteiraDigitalQrCode Then valorNoQrCode = Controle(Of Label)(janela, "lbValor").Text Else pagar(janela)))

        Assert.NotNull(venda)
        Assert.Equal(15D.ToString("F2"), valorNoQrCode)
        Assert.Empty(Application.OpenForms.OfType(Of frmCarteiraDigitalQrCode)())
    End Sub

    <Fact>
    Public Sub SiTefRecusaALojaInvalida()
        Dim erro = Assert.Throws(Of Exception)(Function() New Api(ConfigSiTef("LOJA"), New Point(0, 0)))
        Assert.Equal("SiTef: código da loja inválido.", erro.Message)
    End Sub

    <Fact>
    Public Sub VendaNoScopeAprovadaComComprovanteEControle()
        Dim api As New Api(New ScopeApiConfig("0001", "0001", "001", "LOJA EXEMPLO"))

        Dim venda = ComJanelas(Function() api.Autorizar(30D, "000888"), Digitar({"1", "2"}))

        Assert.NotNull(venda)
        Assert.Equal("0", venda.Status)
        Assert.Equal(30D, venda.Valor)
        Assert.Equal("VISA", venda.Bandeira)
        Assert.Equal("001", venda.CodigoBandeira)
        Assert.Equal("REDE STAND-IN", venda.Rede)
        Assert.Equal("REDE STAND-IN", venda.RedeOrigem)
        Assert.Matches("^\d{10}$", venda.NSU)
        Assert.Contains("CONTROLE: " & venda.NSU, venda.ViaCliente.Cast(Of String)())
        Assert.Contains("VALOR R$ 30,00 2X", venda.ViaEstabelecimento.Cast(Of String)())
        Assert.Single(venda.CupomReduzido)
        Assert.True(api.Confirmar(venda))
    End Sub

    <Theory>
    <InlineData("ab")>
    <InlineData("9")>
    Public Sub MenuAdministrativoDoScopeVoltaAoMenuDepoisDeUmaEscolhaSemOperacao(escolha As String)
        Dim api As New Api(New ScopeApiConfig("0001", "0001", "001", "LOJA EXEMPLO"))

        Dim resumo = ComJanelas(Function() api.Administrativo(), DezSegundos(Digitar({escolha, "3"})))

        Assert.NotNull(resumo)
        Assert.Contains("RESUMO DE VENDAS", resumo.ViaCliente.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub RecargaRecusadaPeloScopeEncerraAOperacao()
        Dim api As New Api(New ScopeApiConfig("0001", "0001", "001", "LOJA EXEMPLO"))
        Dim encerrada = False

        Dim recarga = ComJanelas(Function() api.Administrativo(),
                                 DezSegundos(Digitar({"5"}, Sub(janela)
                                                              If Controle(Of Label)(janela, "lbAtalhos").Text.EndsWith("F4 -SAIR") Then encerrada = True : Sair(janela)
                                                          End Sub)))

        Assert.Null(recarga)
        Assert.True(encerrada)
    End Sub

End Class
