Imports System.IO
Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria
Imports CalraRio.Mireria.Fiscal
Imports ModeloImpressora = Mireria.Configuracao.Fiscal.Modelos.Modelo

''' <summary>
''' F3's and F11's fiscal menus from the main window on the fiscal printers' drivers, against their
''' stand-ins (stubs/CONVECF, InterfaceEpsonNF, BemaFI32, DLLG2, Daruma32): F11's Configurar names
''' the management reports, which F3's reports then print under; with the printer off, F3's Leitura
''' X ends in the driver's communication error.
''' </summary>
Partial Public Class InicioTests

    ''' <summary>
    ''' The till on the model's driver and a DAV of the day for F3's DAV Emitidos: usar is given the
    ''' file the stand-in prints to; then F3's Leitura X with the printer off shows erroDesligada.
    ''' </summary>
    Private Sub NoModelo(modelo As ModeloImpressora, erroDesligada As String, usar As Action(Of String))
        PrepararVenda()
        Dim impresso = PrepararCaixa()
        MireriaConfig.TEF_ModeloImpressora = modelo
        ECF.SetInstancia()
        Dim dav As New Pedido With {.DataVenda = Date.Today, .HoraVenda = Date.Now, .TemDav = True, .NumeroDav = 5801, .ValorTotal = 12.5D,
                                    .Observacao = "DAV " & Guid.NewGuid().ToString("N").Substring(0, 12)}
        dav.ID = ControleFactory(Of Pedido).GetLocal().Inserir(dav)
        Try
            usar(impresso)
            Environment.SetEnvironmentVariable("ECF_STANDIN_DESLIGADA", "1")
            Assert.Contains(erroDesligada, Assert.Single(NosMenus({Keys.F3}, Sub(f3) DirectCast(f3, frmMenuFiscal).btnLeituraX.PerformClick())))
        Finally
            Environment.SetEnvironmentVariable("ECF_STANDIN_DESLIGADA", Nothing)
            ControleFactory(Of Pedido).GetLocal().Deletar($"ID = {dav.ID}")
        End Try
    End Sub

    ''' <summary>
    ''' Presses the keys on the main window in turn; each fiscal menu they open gets the next of the
    ''' clicks, F3's report picker (frmMemoriaFiscal) is confirmed for the day, every window is closed
    ''' after; answers the messages shown.
    ''' </summary>
    Private Shared Function NosMenus(teclas As Keys(), ParamArray cliques As Action(Of Form)()) As List(Of String)
        Dim fila As New Queue(Of Action(Of Form))(cliques)
        Return NoGerenciadorNFCe(Sub(principal)
                                     For Each t In teclas
                                         Tecla(principal, t)
                                     Next
                                 End Sub,
                                 Sub(janela)
                                     If TypeOf janela Is frmMemoriaFiscal Then
                                         DirectCast(janela, frmMemoriaFiscal).btnConfirmar.PerformClick()
                                     ElseIf TypeOf janela Is frmMenuFiscal OrElse TypeOf janela Is frmMenuFiscal2 Then
                                         fila.Dequeue()(janela)
                                     End If
                                     janela.Close()
                                 End Sub)
    End Function

    <Fact>
    Public Sub SwedaImprimeLeituraXEDavComONomeDoConfigurarEReduzODia()
        NoModelo(ModeloImpressora.SWEDA, "Erro de comunicação com o ECF.",
                 Sub(impresso)
                     Dim mensagens As List(Of String) = Nothing
                     VenderPeloPrincipal(SentarMercadoria(10D), mensagens)
                     mensagens.AddRange(NosMenus({Keys.F11, Keys.F3, Keys.F11},
                                                 Sub(f11) DirectCast(f11, frmMenuFiscal2).btnConfigurarECF.PerformClick(),
                                                 Sub(f3)
                                                     DirectCast(f3, frmMenuFiscal).btnLeituraX.PerformClick()
                                                     DirectCast(f3, frmMenuFiscal).btnDAV.PerformClick()
                                                 End Sub,
                                                 Sub(f11) DirectCast(f11, frmMenuFiscal2).btnReducaoZ.PerformClick()))

                     Assert.Equal(4, mensagens.Where(Function(m) m.Contains("Concluído")).Count())
                     Assert.Matches("CUPOM FECHADO[\s\S]*LEITURA X COO=[\s\S]*RELATORIO GERENCIAL 04 DAV EMITIDOS [\s\S]*RELATORIO FECHADO[\s\S]*REDUCAO Z COO=", File.ReadAllText(impresso))
                 End Sub)
    End Sub

    ''' <summary>DAV Emitidos opens the report whose index the printer's table gives its name; Parâmetros de Configuração reads the printer's data.</summary>
    <Fact>
    Public Sub EpsonImprimeODavPeloIndiceDaTabelaEOsParametrosDeConfiguracao()
        NoModelo(ModeloImpressora.EPSON, "Erro de comunicação.",
                 Sub(impresso)
                     Dim mensagens = NosMenus({Keys.F11, Keys.F3},
                                              Sub(f11) DirectCast(f11, frmMenuFiscal2).btnConfigurarECF.PerformClick(),
                                              Sub(f3)
                                                  DirectCast(f3, frmMenuFiscal).btnDAV.PerformClick()
                                                  DirectCast(f3, frmMenuFiscal).btnParametrosdeConfiguracao.PerformClick()
                                              End Sub)

                     Assert.Equal(3, mensagens.Where(Function(m) m.Contains("Concluído")).Count())
                     Assert.Matches("RELATORIO GERENCIAL \d+ DAV EMITIDOS [\s\S]*RELATORIO FECHADO[\s\S]*ESSE PAF-ECF ESTA CONFIGURADO", File.ReadAllText(impresso))
                 End Sub)
    End Sub

    ''' <summary>Meios de Pagamento has no totals per payment to print: its error is shown, and the report it opened is closed.</summary>
    <Theory>
    <InlineData(ModeloImpressora.DARUMAFS600)>
    <InlineData(ModeloImpressora.BEMATECH)>
    <InlineData(ModeloImpressora.EPSON)>
    <InlineData(ModeloImpressora.FISCNET)>
    <InlineData(ModeloImpressora.SWEDA)>
    Public Sub FechaOMeiosDePagtoQueFalha(modelo As ModeloImpressora)
        NoModelo(modelo, "Erro de comunicação",
                 Sub(impresso)
                     Assert.DoesNotContain("Concluído", Assert.Single(NosMenus({Keys.F3}, Sub(f3) DirectCast(f3, frmMenuFiscal).btnMeiosPagto.PerformClick())))
                     Assert.Matches("MEIOS DE PGTO [\s\S]*RELATORIO FECHADO", File.ReadAllText(impresso))
                 End Sub)
    End Sub

End Class
