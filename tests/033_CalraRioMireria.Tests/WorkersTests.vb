Imports System.Reflection
Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.ApiManager.Util
Imports CalraRio.Mireria
Imports CalraRio.Mireria.Util

''' <summary>
''' The background services the main window starts (frmPrincipal.Workers) and the error report of
''' btnExibirErro, against their stand-ins: the back office (stubs/BackOfficeApi), the SEFAZ
''' (stubs/Sefaz) and the error-report service (stubs/ReportarErros).
''' </summary>
Partial Public Class InicioTests

    ''' <summary>
    ''' The worker as a new run of the program makes it: its shared instance is dropped (one that an
    ''' earlier test started sleeps on until its next round).
    ''' </summary>
    Private Shared Sub DescartarWorker(tipo As Type)
        tipo.GetField("worker", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Nothing)
    End Sub

    Private Shared Function Aguardar(condicao As Func(Of Boolean), segundos As Integer) As Boolean
        Dim limite = DateTime.Now.AddSeconds(segundos)
        Do Until condicao() OrElse DateTime.Now > limite
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        Return condicao()
    End Function

    ''' <summary>
    ''' A sale closed while the SEFAZ stand-in is down, its NFC-e issued in contingency; once the
    ''' stand-in is back, the main window's contingency worker sends it and it is authorized.
    ''' </summary>
    <Fact>
    Public Sub ContingenciaDoPrincipalEnviaANotaQuandoASefazVolta()
        Dim sefaz = PrepararNFCe()
        Dim porta = New Uri(sefaz.Url).Port
        sefaz.Dispose()
        Sessao.VendedorLogado.Loja = Sessao.EmpresaLogada.Nome
        MireriaConfig.NFCe_TipoEmissao = 9
        MireriaConfig.NFCe_MotivoContigencia = "SEFAZ FORA DO AR NO MOMENTO DA VENDA"
        Dim mercadoria = SentarMercadoria(10D)
        Dim mensagens As List(Of String) = Nothing
        Try
            Dim venda = VenderPeloPrincipal(mercadoria, mensagens)
            Assert.Equal(9, venda.NFCe_TipoEmissao)
            Assert.NotEqual("100", venda.NFCe_cStat)

            sefaz = New Sefaz.SefazServer(porta)
            sefaz.Start()
            MireriaConfig.NFCe_TempoEnvioContingencias = 0
            DescartarWorker(GetType(Inicializar.EnvioContingencia.EnvioContingenciasWorker))
            Using principal As New frmPrincipal
                principal.Show()
                Assert.True(Aguardar(Function() ControleFactory(Of Pedido).GetLocal().BuscarById(venda.ID).NFCe_cStat = "100", 60))
            End Using
        Finally
            MireriaConfig.NFCe_TipoEmissao = 1
            MireriaConfig.NFCe_MotivoContigencia = ""
            MireriaConfig.NFCe_TempoEnvioContingencias = 25
            EncerrarNFCe(sefaz)
        End Try
    End Sub

    <Fact>
    Public Sub ConectividadeDoWorkerLigaEDesligaBriveVoOnLineComOBackOffice()
        Dim tipo = GetType(Inicializar.BriveVo.VerificarConectividadeBriveVoWorker)
        Using servidor As New BackOfficeApi.BackOfficeServer(StandInHttp.Portas.Livre())
            servidor.Start()
            HealthCheck.WsUrl = servidor.Url.Replace("/softauth", "/monitor/")
            AbrirComPerfil(servidor.Url)
            Informacoes.BriveVoOnLine = False
            DescartarWorker(tipo)
            Inicializar.BriveVo.VerificarConectividadeBriveVoWorker.GetInstancia().Iniciar()
            Assert.True(Aguardar(Function() Informacoes.BriveVoOnLine, 20))
        End Using
        DescartarWorker(tipo)
        Inicializar.BriveVo.VerificarConectividadeBriveVoWorker.GetInstancia().Iniciar()
        Assert.True(Aguardar(Function() Not Informacoes.BriveVoOnLine, 20))
    End Sub

    <Fact>
    Public Sub ErroExibidoPeloPrincipalChegaAoServicoDeErros()
        Using servidor As New ReportarErros.ServidorReportarErros(StandInHttp.Portas.Livre())
            servidor.Start()
            MireriaConfig.ReportarErros_UrlWebService = servidor.Url
            Using principal As New frmPrincipal
                principal.Show()
                GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(principal.btnExibirErro, {EventArgs.Empty})
                Assert.True(Aguardar(Function() servidor.Erros.Count > 0, 20))
                Dim erro = servidor.Erros.Single()
                Assert.Equal("frmPrincipal", erro("Tela"))
                Assert.Equal(principal.lblErroConexao.Text, erro("xErro"))
                Assert.Equal(Global.CalraRio.Mireria.My.MySettings.Default.Codigo_App, erro("cProduto"))
            End Using
        End Using
    End Sub

End Class
