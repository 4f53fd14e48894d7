Imports Mireria.DataManager.Modelo
Imports TEFApi.PGWifi
Imports TEFApi.PGWifi.Configuracao

''' <summary>The PG Wi-Fi POS: the terminal's stand-in reads what the customer does from terminalN.txt.</summary>
Public Class PGWifiTests

    Shared Sub New()
        AbrirTela()
    End Sub

    Private ReadOnly mPasta As String = PastaTemporaria()

    Private Function Terminal(ParamArray acoes As String()) As PGWifiApi
        File.WriteAllLines(Path.Combine(mPasta, "terminal0.txt"), acoes)
        Return New PGWifiApi(New PGWifiApiConfig("EMPRESA", "1.0", mPasta, 10000, 2))
    End Function

    Private Function Impresso() As String
        Return File.ReadAllText(Path.Combine(mPasta, "impressao0.txt"))
    End Function

    <Fact>
    Public Sub VendaNoTerminalAprovadaEComprovanteImpresso()
        Dim api = Terminal("4111111111111111")

        Dim venda = ComJanelas(Function() api.Autorizar(25D, "000555"), EscolherTerminal(0))

        Assert.False(String.IsNullOrEmpty(venda.CodigoAutorizacao))
        Assert.Equal("0", venda.Status)
        Assert.Equal(25D, venda.Valor)
        Assert.Equal("VISA", venda.Bandeira)
        Assert.Equal("000555", venda.NumeroCupom)
        Assert.Contains("VIA CLIENTE", Impresso())
        Assert.Contains("VALOR R$ 25,00" & vbLf & "AUT: " & venda.CodigoAutorizacao, Impresso())
        Assert.True(api.Confirmar(venda))
    End Sub

    <Fact>
    Public Sub FechamentoDeMesaNoTerminalEmDinheiroECartao()
        ' Cash 20,00, then card 30,00 with the card presented.
        Dim api = Terminal("0", "2000", "1", "3000", "4111111111111111")
        Dim pedido As New Pedido With {.ValorTotal = 50D, .Pagamentos = New List(Of Pagamento), .NumeroCupomFiscal = "42"}

        Assert.True(api.SolicitarFinalizacao(0, pedido))

        Assert.Equal({"ESPÉCIE", "CARTÃO"}, pedido.Pagamentos.Select(Function(p) p.Descricao))
        Assert.Equal({20D, 30D}, pedido.Pagamentos.Select(Function(p) p.ValorPago))
        Dim cartao = pedido.Pagamentos(1)
        Assert.True(cartao.Transacao.Confirmada)
        Assert.Equal(cartao.Transacao.CodigoAutorizacao, cartao.NumeroDocumento)
        Assert.Equal("VISA", cartao.NomeCartao)
        Assert.Contains("VALOR R$ 30,00", Impresso())
        Assert.Contains("Empresa Exemplo", File.ReadAllText(Path.Combine(mPasta, "display0.txt")))
    End Sub

    <Fact>
    Public Sub CartaoNaoPassaDoValorDaMesaNemComprovanteSemPapelConta()
        ' Card 60,00 on a 50,00 table is refused (a key dismisses the message); a card whose
        ' receipt can't print is undone; then the customer cancels.
        Dim api = Terminal("1", "6000", "0", "1", "5000", "4111111111111111", "2")
        File.WriteAllText(Path.Combine(mPasta, "sem_papel0"), "")
        Dim pedido As New Pedido With {.ValorTotal = 50D, .Pagamentos = New List(Of Pagamento)}

        Assert.False(api.SolicitarFinalizacao(0, pedido))

        Assert.Empty(pedido.Pagamentos)
        Assert.Equal(0, File.ReadAllLines(Path.Combine(mPasta, "terminal0.txt")).Length)
    End Sub

    <Fact>
    Public Sub CartaoAprovadoQueOHostNaoConfirmaEDesfeito()
        ' Card 50,00 approved, but the host takes no confirmation; then the customer cancels.
        Dim api = Terminal("1", "5000", "4111111111111111", "2")
        File.WriteAllText(Path.Combine(mPasta, "sem_confirmacao0"), "")

        Assert.False(api.SolicitarFinalizacao(0, New Pedido With {.ValorTotal = 50D, .Pagamentos = New List(Of Pagamento)}))

        Assert.StartsWith("DESFEITA", File.ReadAllText(Path.Combine(mPasta, "host0.txt")))
    End Sub

    <Fact>
    Public Sub TerminalSempreOcupadoEncerraOFechamento()
        ' The terminal stays busy with another command: the tries run out and the closing ends unpaid.
        Dim api = Terminal("0", "5000")
        File.WriteAllText(Path.Combine(mPasta, "ocupado0"), "")

        Dim fechamento = Threading.Tasks.Task.Run(Function() api.SolicitarFinalizacao(0, New Pedido With {.ValorTotal = 50D, .Pagamentos = New List(Of Pagamento)}))

        Assert.True(fechamento.Wait(30000))
        Assert.False(fechamento.Result)
    End Sub

    <Fact>
    Public Sub VendaCanceladaPelaReferenciaDoHost()
        Dim api = Terminal("4111111111111111")
        Dim venda = ComJanelas(Function() api.Autorizar(40D), EscolherTerminal(0))
        Assert.True(api.Confirmar(venda))

        Dim cancelamento = ComJanelas(Function() api.Cancelar(venda), EscolherTerminal(0))

        Assert.Equal("CANCELAMENTO APROVADO", cancelamento.TextoOperador)
    End Sub

    <Fact>
    Public Sub CartaoRecusadoNoTerminalVoltaSemAutorizacao()
        Dim api = Terminal("4111111111111112")

        Dim venda = ComJanelas(Function() api.Autorizar(10D), EscolherTerminal(0))

        Assert.Equal("", venda.CodigoAutorizacao)
        Assert.Equal("TRANSACAO NEGADA: CARTAO INVALIDO", venda.TextoOperador)
        Assert.Null(venda.Status)
        ' The terminal reports no total for a declined sale.
        Assert.Equal(0D, venda.Valor)
    End Sub

    <Fact>
    Public Sub PastaDeDadosInexistenteImpedeOServidor()
        Dim erro = Assert.Throws(Of Exception)(Function() New PGWifiApi(New PGWifiApiConfig("EMPRESA", "1.0", Path.Combine(mPasta, "nao-existe"), 10000, 2)))
        Assert.Equal("Erro na execução do metodo PGW_Init. Erro Não foi possível utilizar o diretório informado.", erro.Message)
    End Sub

End Class
