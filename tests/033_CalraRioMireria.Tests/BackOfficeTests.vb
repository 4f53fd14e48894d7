Imports Mireria.Configuracao
Imports CalraRio.ApiManager.Controller
Imports CalraRio.ApiManager.Model
Imports CalraRio.ApiManager.Util
Imports CalraRio.Mireria

''' <summary>
''' The back-office profile as the splash makes it active: stored in BRIVEVO_Config the way
''' frmConfigBriveVo stores it, against the back-office stand-in (stubs/BackOfficeApi).
''' </summary>
Partial Public Class InicioTests

    ''' <summary>Stores one profile at the given back office and runs the splash as Program.Main opens it.</summary>
    Private Shared Function AbrirComPerfil(urlBackOffice As String) As ConfigBriveVo
        MireriaConfig.BRIVEVO_Config = Nothing
        Dim perfil As New ConfigBriveVo With {.URL = urlBackOffice & "/api?empresa_cnpj=11222333000181", .ClientID = "cliente-loja-1",
            .SecretID = "segredo-loja-1", .DeviceID = "PDV-01", .Device = "PDV-01", .Empresa = "1"}
        ConfigBriveVoController.Add(perfil)
        ControllerBase.SetConfig(Nothing)
        IntegracaoBriveVo.Controller.BriveVoController.InvalidarToken()
        ' 032's client signs in again with the new profile, as at the program's start.
        GetType(DorvoTia.Lib.Core.DorvoTiaClient).GetField("_isInitialized", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(DorvoTia.Lib.Core.DorvoTiaClient.Instance, False)
        Using splash As New frmSplashWorker
            splash.Show()
            Application.DoEvents()
        End Using
        Return perfil
    End Function

    <Fact>
    Public Sub SplashAtivaOPerfilGuardadoEmBRIVEVO_Config()
        Dim perfil = AbrirComPerfil("http://127.0.0.1:1/softauth")
        Dim ativo = ControllerBase.GetConfig()
        Assert.Equal(perfil.ClientID, ativo.ClientID)
        Assert.Equal(perfil.DeviceID, ativo.DeviceID)
        Assert.Equal("http://127.0.0.1:1/softauth", ativo.StoreUrl)
    End Sub

    <Fact>
    Public Sub ConectividadeBriveVoOnlineSoComOServidorNoAr()
        Dim monitor = Inicializar.BriveVo.VerificarConectividadeBriveVoWorker.GetInstancia()
        Using servidor As New BackOfficeApi.BackOfficeServer(StandInHttp.Portas.Livre())
            servidor.Start()
            HealthCheck.WsUrl = servidor.Url.Replace("/softauth", "/monitor/")
            AbrirComPerfil(servidor.Url)
            Assert.True(monitor.BriveVoOnLine())
            Assert.True(Informacoes.BriveVoOnLine)

            Using fechada As New StandInHttp.PortaFechada()
                AbrirComPerfil(fechada.Url & "/softauth")
                Assert.False(monitor.BriveVoOnLine())
                Assert.False(Informacoes.BriveVoOnLine)
            End Using
        End Using
    End Sub

    ''' <summary>A terminal in a back-office mode: its local database is the cache file the splash builds.</summary>
    Private Shared Sub UsarBackOffice(tipo As Enuns.TipoServidor)
        MireriaConfig.ServidorTipo = tipo
        Global.Mireria.DataManager.SQLCreator.VersaoBanco = MireriaConfig.VersaoBanco
    End Sub

    <Fact>
    Public Sub NoModoBriveVoOCacheDoSplashDeixaEntrarUmUsuarioSentado()
        UsarBackOffice(Enuns.TipoServidor.BriveVo)
        AbrirComPerfil("http://127.0.0.1:1/softauth")
        Dim vendedor = SentarUsuario("4321")
        Dim mensagem As String = Nothing
        Assert.Equal(DialogResult.OK, Entrar(vendedor.Nome, "4321", mensagem))
        Assert.Equal(vendedor.ID, Util.Sessao.VendedorLogado.ID)
    End Sub

    <Fact>
    Public Sub NoModoBriveVoAAtualizacaoDosCadastrosTrazProdutoEClienteDoBackOffice()
        UsarBackOffice(Enuns.TipoServidor.BriveVo)
        Dim mensagens As List(Of String)
        Using servidor As New BackOfficeApi.BackOfficeServer(StandInHttp.Portas.Livre())
            servidor.Start()
            ' The health-check service's setting, which the main window hands to 004 as it starts its workers.
            MireriaConfig.BRIVEVO_UrlMonitor = servidor.Url.Replace("/softauth", "/monitor/")
            AbrirComPerfil(servidor.Url)
            Util.Sessao.VendedorLogado = New Global.Mireria.DataManager.Modelo.Vendedor With {.Nome = "CAIXA", .Loja = "LOJA"}
            Util.Sessao.EmpresaLogada = New Global.Mireria.DataManager.Modelo.Empresa With {.Nome = "LOJA"}
            Informacoes.BriveVoOnLine = False
            mensagens = ComDialogos(Sub()
                                        ' The main window starts the back office's connectivity check as it opens (it checks every 30 s).
                                        Using principal As New frmPrincipal
                                            principal.Show()
                                            Assert.True(Aguardar(Function() Informacoes.BriveVoOnLine, 45))
                                            frmPrincipal.IniciarAtualizacaoCadastros(principal)
                                            Assert.True(Aguardar(Function() Not frmPrincipal.atualizarCadastrosThread.IsAlive, 120))
                                        End Using
                                    End Sub)
            MireriaConfig.BRIVEVO_UrlMonitor = ""
        End Using
        Dim local = Global.Mireria.DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionLocal
        Assert.Contains("Atualização dos cadastros concluída", Assert.Single(mensagens))
        Assert.Contains(New Global.Mireria.DataManager.Controle.ControleMercadoria(local).BuscarTodos(), Function(m) m.Descricao = "REFRIGERANTE LATA")
        Assert.Contains(New Global.Mireria.DataManager.Controle.ControleCliente(local).BuscarTodos(), Function(c) c.NomeFantasia = "MARIA SOUZA")
        Assert.Contains(Global.Mireria.DataManager.Util.ControleFactory(Of Global.Mireria.DataManager.Modelo.BriveVoFormaPagamento).GetLocal().BuscarTodos(), Function(f) f.Nome = "ESPÉCIE")
        ' The till's own payment forms, made from them: cash as it is, the cards as the one CARTÃO.
        Dim formas = Global.Mireria.DataManager.Util.ControleFactory(Of Global.Mireria.DataManager.Modelo.FormaPagamento).GetLocal().BuscarTodos()
        Assert.Equal({"CARTÃO", "ESPÉCIE"}, formas.Select(Function(f) f.Descricao).OrderBy(Function(d) d))
        Assert.True(formas.Single(Function(f) f.Descricao = "ESPÉCIE").Avista)
    End Sub

    ''' <summary>The stand-in's v2 sales, as it keeps what the back office's sender posted.</summary>
    Private Shared Function VendasDoStandIn(servidor As BackOfficeApi.BackOfficeServer) As Newtonsoft.Json.Linq.JArray
        Return CType(CType(GetType(BackOfficeApi.BackOfficeServer).GetField("dados", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(servidor), Newtonsoft.Json.Linq.JObject)("v2")("colecoes")("vendas"), Newtonsoft.Json.Linq.JArray)
    End Function

    <Fact>
    Public Sub NoModoBriveVoAVendaFechadaChegaAoBackOffice()
        PrepararCaixa()
        UsarBackOffice(Enuns.TipoServidor.BriveVo)
        MireriaConfig.BRIVEVO_ApiVendas_V2 = True
        Using servidor As New BackOfficeApi.BackOfficeServer(StandInHttp.Portas.Livre())
            servidor.Start()
            AbrirComPerfil(servidor.Url)
            ' The cash payment form, as the registrations refresh brings it into the cache.
            Assert.True(DB.Util.IntegracaoBriveVoWorker.GetInstancia().AtualizarFormasDePagamento())
            Dim pedido = PedidoDeDoisItens()
            FecharEmDinheiro(pedido)
            Dim vendas = VendasDoStandIn(servidor)
            ' The sender done too: its clean-up of the cache runs under this test's mode, not the next one's.
            Assert.True(Aguardar(Function() vendas.Any() AndAlso Not DB.Util.IntegracaoBriveVoWorker.GetInstancia().EnviarPedidosIsBusy(), 30))
            Assert.False(String.IsNullOrEmpty(CStr(Assert.Single(vendas)("guid"))))
        End Using
        MireriaConfig.BRIVEVO_ApiVendas_V2 = False
    End Sub

    <Fact>
    Public Sub NoModoBriveVoAListaDePreVendasMostraAsDoBackOfficeComSeusValores()
        Dim preVenda = Function(id As Integer, dia As Date, valor As String) New Newtonsoft.Json.Linq.JObject From {{"id", id}, {"api_guid", "PV" & id},
            {"pre_venda_pdv", True}, {"valor", valor}, {"api_data_hora_venda", dia.ToString("yyyy-MM-dd 10:00:00")}}
        Dim dados = DadosDoStandIn("backoffice.json", Sub(d) d("v2")("colecoes")("vendas") = New Newtonsoft.Json.Linq.JArray(
            preVenda(1, Date.Today, "12.50"), preVenda(2, Date.Today.AddDays(-10), "30.00"), preVenda(3, Date.Today.AddDays(-40), "7.00")))
        Dim valores As New List(Of String)
        Using servidor As New BackOfficeApi.BackOfficeServer(StandInHttp.Portas.Livre(), dados)
            servidor.Start()
            MireriaConfig.ServidorTipo = Enuns.TipoServidor.BriveVo
            ' A back office of today's version, where F11 offers the pre-sales.
            Dim versaoRetaguarda = MireriaConfig.VersaoBancoRetaguarda
            MireriaConfig.VersaoBancoRetaguarda = 90
            AbrirComPerfil(servidor.Url)
            ComDialogos(Sub()
                            Dim menu As New frmMenuFiscal2
                            menu.Show()
                            Application.DoEvents()
                            menu.btnPreVendas.PerformClick()
                        End Sub,
                        Sub(janela)
                            Dim lista = TryCast(janela, frmListaPreVendasPDV)
                            If lista Is Nothing Then Return
                            valores.AddRange(lista.dgvPreVendas.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CType(r.DataBoundItem, ViewModels.PreVendaPDV.LinhaListaPreVendaPDV).ValorTotal))
                            lista.Close()
                        End Sub)
            MireriaConfig.VersaoBancoRetaguarda = versaoRetaguarda
        End Using
        Assert.Equal({12.5D.ToString("N"), 30D.ToString("N")}, valores)
    End Sub

End Class
