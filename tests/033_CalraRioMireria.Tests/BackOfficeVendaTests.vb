Imports Mireria.Configuracao
Imports Newtonsoft.Json.Linq
Imports CalraRio.Mireria

''' <summary>
''' The F1 sale in the back office's modes against its stand-in (stubs/BackOfficeApi), the cache as
''' the splash and the registrations refresh leave it (no general configuration in it).
''' </summary>
Partial Public Class InicioTests

    ''' <summary>The till in the mode, its cache refreshed from a stand-in that runs acao, given the sales it receives.</summary>
    Private Sub NoBackOffice(tipo As Enuns.TipoServidor, acao As Action(Of JArray))
        PrepararVenda()
        PrepararCaixa()
        UsarBackOffice(tipo)
        MireriaConfig.BRIVEVO_ApiVendas_V2 = True
        Using servidor As New BackOfficeApi.BackOfficeServer(StandInHttp.Portas.Livre())
            servidor.Start()
            MireriaConfig.BRIVEVO_UrlMonitor = servidor.Url.Replace("/softauth", "/monitor/")
            AbrirComPerfil(servidor.Url)
            Informacoes.BriveVoOnLine = True
            DB.Util.IntegracaoBriveVoWorker.GetInstancia().AtualizarTodos(False)
            acao(VendasDoStandIn(servidor))
        End Using
        MireriaConfig.BRIVEVO_UrlMonitor = ""
    End Sub

    ''' <summary>
    ''' The F1 sale (VenderPeloPrincipal) of 987654 (no such product), 2*1 (REFRIGERANTE LATA 6,50) and 2
    ''' (X-SALADA 22,90), paid 50,00 in cash; then waits for the back office to hold one sale more and the
    ''' sender to be done. Answers the messages shown.
    ''' </summary>
    Private Function VenderNoF1(vendas As JArray) As List(Of String)
        Dim antes = vendas.Count
        Dim mensagens As List(Of String) = Nothing
        VenderPeloPrincipal(Nothing, mensagens,
                            vender:=Sub(caixa)
                                        ' The main window's periodic send runs its first round as the window opens: a sale closed during a round waits for the next.
                                        Aguardar(Function() Not DB.Util.IntegracaoBriveVoWorker.GetInstancia().EnviarPedidosIsBusy(), 30)
                                        For Each codigo In {"987654", "2*1", "2"}
                                            DigitarCodigo(caixa, codigo)
                                        Next
                                    End Sub,
                            fechar:=Sub(fechamento)
                                        Pagar(fechamento, "_txtESPÉCIE", "50")
                                        Teclar(fechamento, Keys.F9)
                                    End Sub)
        Assert.True(Aguardar(Function() vendas.Count > antes AndAlso Not DB.Util.IntegracaoBriveVoWorker.GetInstancia().EnviarPedidosIsBusy(), 30))
        Return mensagens
    End Function

    ''' <summary>The sale as the back office keeps it: its products (code × quantity), their total and its payments.</summary>
    Private Shared Sub AssertVendaRecebida(venda As JToken)
        Assert.Equal({"1×2", "2×1"}, venda("produtos").Select(Function(p) $"{p("produto_id")}×{p("quantidade")}"))
        Assert.Equal(35.9D, venda("produtos").Sum(Function(p) CDec(p("preco")) * CDec(p("quantidade"))))
        Assert.Equal({"ESPÉCIE 50"}, venda("pagamentos").Select(Function(p) $"{p("api_nome_pagamento")} {p("valor_pagamento")}"))
    End Sub

    <Fact>
    Public Sub NoModoBriveVoAVendaDoF1ChegaAoBackOffice()
        NoBackOffice(Enuns.TipoServidor.BriveVo, Sub(vendas)
                                                     Assert.StartsWith("Mercadoria não foi encontrada.", Assert.Single(VenderNoF1(vendas)))
                                                     AssertVendaRecebida(Assert.Single(vendas))
                                                 End Sub)
    End Sub

    ''' <summary>
    ''' A sale closed under WebServer, then one under BriveVo: the cache gives the second the first's
    ''' ID again, and the second must reach the back office with its own lines and payment alone.
    ''' </summary>
    <Fact>
    Public Sub NoBackOfficeAVendaSeguinteChegaSemAsLinhasDaAnterior()
        NoBackOffice(Enuns.TipoServidor.WebServer, Sub(vendas)
                                                       VenderNoF1(vendas)
                                                       UsarBackOffice(Enuns.TipoServidor.BriveVo)
                                                       VenderNoF1(vendas)
                                                       Assert.All(vendas, AddressOf AssertVendaRecebida)
                                                   End Sub)
    End Sub

End Class
