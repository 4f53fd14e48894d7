Imports System.IO
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.ApiManager.Controller
Imports CalraRio.ApiManager.Controller.Modulos.Comandos
Imports CalraRio.ApiManager.Model
Imports CalraRio.ApiManager.Model.Tipos
Imports CalraRio.Mireria

''' <summary>
''' The table closing away from the panel (Bar/Fechamento): a table's bill paid on a PG Wi-Fi
''' terminal (stubs/PG_WiFi) through its waiter menu, and a table command of the back office
''' (stubs/BackOfficeApi) executed; both start as frmBar opens.
''' </summary>
Partial Public Class InicioTests

    ''' <summary>A free table (901 on) with 2 x 5.00 and 1 x 7.50 of products of its own, opened by the operator; the consumer (client 1) its sale goes to.</summary>
    Private Shared Function MesaDeDoisItens(operador As Vendedor) As Integer
        Dim clientes As New Global.Mireria.DataManager.Controle.ControleCliente(StringConexaoFactory.GetDefaultStringConnectionLocal)
        If clientes.BuscarById(1) Is Nothing Then clientes.Inserir(New Cliente With {.ID = 1, .RazaoSocial = "CONSUMIDOR", .NomeFantasia = "CONSUMIDOR"}, True)
        Dim conexao = StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Bar)
        Dim mesas As New Global.Mireria.DataManager.Controle.ControleMesa(conexao)
        Dim numero = Enumerable.Range(901, 99).First(Function(n) mesas.BuscarById(n) Is Nothing)
        mesas.Inserir(New Mesa With {.ID = numero, .COOGerencial = "", .NomeAtendimento = operador.Nome, .CodigoAtendimento = CStr(operador.ID), .DataHoraUltimoItem = Date.Now}, True)
        For Each produto In {(SentarMercadoria(5D), 2D), (SentarMercadoria(7.5D), 1D)}
            Call New Global.Mireria.DataManager.Controle.ControleMesaItem(conexao).Inserir(New MesaItem With {
                .IDMesa = numero, .CodigoMercadoria = produto.Item1.ID, .Descricao = produto.Item1.Descricao, .PrecoVendido = CDbl(produto.Item1.PrecoVenda),
                .QuantidadeVendida = CDbl(produto.Item2), .GUIDItem = Guid.NewGuid.ToString(), .DataHoraRegistro = Date.Now, .Mercadoria = produto.Item1})
        Next
        Return numero
    End Function

    ''' <summary>
    ''' With F10's tables panel open on the main window, the PG Wi-Fi terminal 1 (its files in
    ''' TEF_PGWifi_PastaLog) closes the table: the waiter's code, "Fechar Conta", the table, cash, 20,00.
    ''' Waits for the table to go (an NFC-e window an error left open is closed as its Voltar does);
    ''' answers the closings the panel's Status Fechamentos lists by then.
    ''' </summary>
    Private Function FecharMesaNoTerminal(numero As Integer, operador As Vendedor) As List(Of Type)
        Dim mesas As New Global.Mireria.DataManager.Controle.ControleMesa(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Bar))
        Dim terminal = Path.Combine(MireriaConfig.TEF_PGWifi_PastaLog, "terminal1.txt")
        Dim status As List(Of Type) = Nothing
        Try
            File.WriteAllLines(terminal, {CStr(operador.ID), "2", CStr(numero), "0", "2000"})
            MireriaConfig.Modulos_HabilitarBar = True
            MireriaConfig.BAR_TipoAberturaRestaurante = Global.Mireria.Configuracao.Modelos.Tipos.TipoAberturaRestaurante.PainelMesas
            MireriaConfig.BAR_HabilitarSolicitarFechamento = True
            MireriaConfig.TEF_PGWifi_TipoDispositivo = TEF_POSWIFI_TIPO.BLUETOOTH
            MireriaConfig.TEF_PGWifi_QuantidadeTerminais = 2
            MireriaConfig.PGWifi_ListaTerminaisAtivos = "[1]"
            MireriaConfig.Vendas_PesquisarPorComanda = False
            TEF.Util.SetCloseApi()
            Using principal As New frmPrincipal, relogio As New Timer With {.Interval = 100}
                AddHandler relogio.Tick, Sub()
                                             Dim painel = Application.OpenForms.OfType(Of frmBar)().FirstOrDefault(Function(f) f.Visible)
                                             If painel Is Nothing Then Return
                                             relogio.Stop()
                                             If Not Aguardar(Function() mesas.BuscarById(numero) Is Nothing, 60) Then FecharNotasAbertas()
                                             status = Telas(painel, Sub() Clicar(painel.btnFechamentoInterativoStatus))
                                             painel.Close()
                                         End Sub
                principal.Show()
                Application.DoEvents()
                relogio.Start()
                Tecla(principal, Keys.F10)
            End Using
            Return status
        Finally
            ' The menu goes on asking for a code: with the file gone the terminal is not connected.
            File.Delete(terminal)
            MireriaConfig.BAR_HabilitarSolicitarFechamento = False
            MireriaConfig.Modulos_HabilitarBar = False
            TEF.Util.SetCloseApi()
        End Try
    End Function

    ''' <summary>Closes the NFC-e windows an error left open, as their Voltar does.</summary>
    Private Shared Sub FecharNotasAbertas()
        For Each nota In Application.OpenForms.OfType(Of Global.ApiFiscalNFeManager.FormIteracaoServico)().ToList()
            nota.Invoke(Sub() Chamar(nota, "btnVoltar_Click", Nothing, EventArgs.Empty))
        Next
    End Sub

    <Fact>
    Public Sub MesaFechadaNoTerminalEmDinheiroSalvaAVendaComTrocoELiberaAMesa()
        PrepararCaixa()
        Dim operador = LogarOperador()
        Dim numero = MesaDeDoisItens(operador)
        Try
            ' No closing is running by the time the table is gone.
            Assert.Contains(GetType(frmStatusFechamento), FecharMesaNoTerminal(numero, operador))
            Assert.Null(New Global.Mireria.DataManager.Controle.ControleMesa(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Bar)).BuscarById(numero))
            ' The sale of the table in the name of the waiter who closed it.
            Dim venda = Consultar("SELECT * FROM A_CAIXA_VENDA WHERE UsuarioCaixa = @valor", operador.Nome).Rows.Cast(Of DataRow)().Single()
            Assert.Equal(numero, CInt(venda("Mesa")))
            Assert.Equal(17.5D, CDec(venda("ValorTotal")))
            Assert.Equal(2.5D, CDec(venda("Troco")))
            Assert.Empty(TEF.Util.FechamentoMesasSolicitados)
        Finally
            LiberarMesa(numero)
        End Try
    End Sub

    ''' <summary>The operator's one sale: the table's two items (17,50), the change of 20,00 and its NFC-e authorized.</summary>
    Private Shared Function VendaDaMesaComNFCe(numero As Integer, operador As Vendedor) As DataRow
        Dim venda = Consultar("SELECT * FROM A_CAIXA_VENDA WHERE UsuarioCaixa = @valor", operador.Nome).Rows.Cast(Of DataRow)().Single()
        Assert.Equal((numero, 17.5D, 2.5D, "100"), (CInt(venda("Mesa")), CDec(venda("ValorTotal")), CDec(venda("Troco")), CStr(venda("NFCe_cStat"))))
        Dim itens = Consultar("SELECT * FROM A_CAIXA_VENDA_ITEM WHERE PedidoID = @valor ORDER BY Preco", venda("ID")).Rows.Cast(Of DataRow)()
        Assert.Equal({(2D, 5D), (1D, 7.5D)}, itens.Select(Function(i) (CDec(i("Quantidade")), CDec(i("Preco")))))
        Return venda
    End Function

    ''' <summary>
    ''' With NFC-e on, the terminal's paid close of a two-item table leaves with its NFC-e
    ''' authorized: the till holds the table's items, the payment and the change, and the table is gone.
    ''' </summary>
    <Fact>
    Public Sub MesaFechadaNoTerminalComNFCeSaiAutorizadaELiberaAMesa()
        Dim operador = LogarOperador()
        Dim sefaz = PrepararNFCe()
        Util.Sessao.VendedorLogado = operador
        Dim numero = MesaDeDoisItens(operador)
        Try
            FecharMesaNoTerminal(numero, operador)

            Dim venda = VendaDaMesaComNFCe(numero, operador)
            Assert.Equal(1, PagamentosSalvos(venda).Count)
            Assert.Null(New Global.Mireria.DataManager.Controle.ControleMesa(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Bar)).BuscarById(numero))
        Finally
            EncerrarNFCe(sefaz)
            LiberarMesa(numero)
        End Try
    End Sub

    ''' <summary>The commands the back office holds pending for the device, listed as that device lists them.</summary>
    Private Shared Function ComandosPendentes(servidor As BackOfficeApi.BackOfficeServer, dispositivo As String) As List(Of IntegracaoBriveVo.API.Models.BriveVo.API.ComandoData)
        Dim config As New IntegracaoBriveVo.Models.ConfigModel With {.StoreUrl = servidor.Url, .ClientID = "cliente-loja-1", .ClientSecret = "segredo-loja-1", .DeviceID = dispositivo}
        Return New IntegracaoBriveVo.API.Controller.ControllerComando(config).GetAll().data
    End Function

    ''' <summary>
    ''' A waiter's device asks the PDV for a table's partial bill, then to close it, then to close table 99,
    ''' which is not open: each command is run once (the back office lists it no more), so the device gets
    ''' one print, one payment request and the notice that table 99 was not found.
    ''' </summary>
    <Fact>
    Public Sub ComandoRemotoDeFechamentoPedeAoDispositivoOTotalDaMesa()
        PrepararCaixa()
        Dim operador = LogarOperador()
        Dim numero = MesaDeDoisItens(operador)
        Dim garcom = "GARCOM-" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Try
            Using servidor As New BackOfficeApi.BackOfficeServer(StandInHttp.Portas.Livre())
                servidor.Start()
                Dim perfil As New ConfigBriveVo With {.URL = servidor.Url & "/api", .ClientID = "cliente-loja-1", .SecretID = "segredo-loja-1", .DeviceID = "PDV-01", .Device = "PDV-01"}
                MireriaConfig.SELFHOST_Config = Nothing
                ConfigSelfShostController.Add(perfil)
                IntegracaoBriveVo.Controller.BriveVoController.InvalidarToken()
                ComandosController.SetConfig(perfil)
                Dim recebidos As List(Of IntegracaoBriveVo.API.Models.BriveVo.API.ComandoData) = Nothing
                Using frm As New frmBar
                    frm.Show()
                    ' The partial bill, then (once its print has come) the closing, then table 99's; each gets one answer.
                    Dim esperados = 0
                    For Each parametro As ComandoParametros.IComandoParamentro In {
                        New ComandoParametros.MesaContaParcial With {.mesa = CStr(numero), .codigo_atendente = CStr(operador.ID), .operador_id = CStr(operador.ID), .operador = operador.Nome, .divisao_conta = "2"},
                        New ComandoParametros.MesaFechamento With {.mesa = CStr(numero), .codigo_atendente = CStr(operador.ID), .operador_id = CStr(operador.ID), .operador = operador.Nome},
                        New ComandoParametros.MesaFechamento With {.mesa = "99", .codigo_atendente = CStr(operador.ID), .operador_id = CStr(operador.ID), .operador = operador.Nome}}
                        Dim comando As New Comando With {.descricao = "Mesa", .dispositivo_origem = garcom, .dispositivo_destino = "PDV-01", .parametro = parametro}
                        comando.tipo = If(TypeOf parametro Is ComandoParametros.MesaFechamento, ComandoTipo.mesa_fechamento, ComandoTipo.mesa_conta_parcial)
                        Assert.True(ComandosController.EnviarComando(comando))
                        esperados += 1
                        Aguardar(Function() ComandosPendentes(servidor, garcom).Count >= esperados, 40)
                    Next
                    ' Some more passes of the commands' worker.
                    Threading.Thread.Sleep(4000)
                    recebidos = ComandosPendentes(servidor, garcom)
                End Using
                Dim pedido = recebidos.Single(Function(c) c.comando_tipo = CStr(CInt(ComandoTipo.mesa_solicitar_pagamento)))
                Assert.Equal(17.5D, pedido.parametros.total)
                Assert.Equal(CStr(numero), pedido.parametros.mesa)
                Assert.Contains("CONFERENCIA DE MESA", recebidos.Single(Function(c) c.comando_tipo = CStr(CInt(ComandoTipo.envio_impressao))).parametros.impressao)
                Assert.Contains("encontrada!", recebidos.Single(Function(c) c.comando_tipo = CStr(CInt(ComandoTipo.envio_mensagem))).parametros.mensagem)
                Assert.Equal(3, recebidos.Count)
                ' The table stays open until it is paid.
                Assert.NotNull(New Global.Mireria.DataManager.Controle.ControleMesa(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Bar)).BuscarById(numero))
            End Using
        Finally
            ' The commands' worker goes on: with no profile it does nothing more.
            MireriaConfig.SELFHOST_Config = Nothing
            LiberarMesa(numero)
        End Try
    End Sub

    ''' <summary>
    ''' With F10's tables panel open on the main window, a waiter's device (through the back-office
    ''' stand-in) closes the table, then pays dinheiro in cash (or in forma) on the payment request it gets (its origin
    ''' echoed, as a device does); answers the commands the device got once it is told how that ended.
    ''' </summary>
    Private Function PagarMesaNoDispositivo(numero As Integer, operador As Vendedor, dinheiro As Decimal, Optional forma As String = "Dinheiro") As List(Of IntegracaoBriveVo.API.Models.BriveVo.API.ComandoData)
        Dim garcom = "GARCOM-" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim solicitar = CStr(CInt(ComandoTipo.mesa_solicitar_pagamento))
        MireriaConfig.Modulos_HabilitarBar = True
        MireriaConfig.BAR_TipoAberturaRestaurante = Global.Mireria.Configuracao.Modelos.Tipos.TipoAberturaRestaurante.PainelMesas
        ' The till's cash, which the device's "Dinheiro" is booked as.
        Dim formas As New Global.Mireria.DataManager.Controle.ControleFormaPagamento(StringConexaoFactory.GetDefaultStringConnectionLocal)
        If formas.BuscarByField("Descricao", "ESPÉCIE").Count = 0 Then formas.Inserir(New FormaPagamento With {.Descricao = "ESPÉCIE", .PDV_DescricaoPagamento = "DINHEIRO", .Ordem = 1, .NFCe_tPag = "01"})
        Try
            Using servidor As New BackOfficeApi.BackOfficeServer(StandInHttp.Portas.Livre()), principal As New frmPrincipal
                servidor.Start()
                Dim perfil As New ConfigBriveVo With {.URL = servidor.Url & "/api", .ClientID = "cliente-loja-1", .SecretID = "segredo-loja-1", .DeviceID = "PDV-01", .Device = "PDV-01"}
                MireriaConfig.SELFHOST_Config = Nothing
                ConfigSelfShostController.Add(perfil)
                IntegracaoBriveVo.Controller.BriveVoController.InvalidarToken()
                ComandosController.SetConfig(perfil)
                ' The device, linked to the store as it links itself, posts its commands with its own client.
                Dim aparelho As New IntegracaoBriveVo.Models.ConfigModel With {.StoreUrl = servidor.Url, .ClientID = "cliente-loja-1", .ClientSecret = "segredo-loja-1", .DeviceID = garcom}
                Assert.True(New IntegracaoBriveVo.Controller.BriveVoController(aparelho).AddDevice().valido)
                Dim dispositivo As New IntegracaoBriveVo.API.Controller.ControllerComando(aparelho)
                Dim enviar = Sub(tipo As ComandoTipo, parametros As IntegracaoBriveVo.API.Models.BriveVo.API.ComandoParametro)
                                 parametros.mesa = CStr(numero) : parametros.codigo_atendente = CStr(operador.ID) : parametros.operador_id = CStr(operador.ID) : parametros.operador = operador.Nome
                                 Assert.True(dispositivo.Add(New IntegracaoBriveVo.API.Models.BriveVo.API.ComandoData With {.comando_tipo = CStr(CInt(tipo)), .descricao = "Mesa", .dispositivo_origem = garcom, .dispositivo_destino = "PDV-01", .parametros = parametros}).Valido)
                             End Sub
                principal.Show()
                Application.DoEvents()
                ' The panel's own loop: a timer drives the device once the panel is up, then closes it.
                Using relogio As New Timer With {.Interval = 100}
                    AddHandler relogio.Tick, Sub()
                                                 Dim painel = Application.OpenForms.OfType(Of frmBar)().FirstOrDefault(Function(f) f.Visible)
                                                 If painel Is Nothing Then Return
                                                 relogio.Stop()
                                                 enviar(ComandoTipo.mesa_fechamento, New IntegracaoBriveVo.API.Models.BriveVo.API.ComandoParametro)
                                                 Aguardar(Function() ComandosPendentes(servidor, garcom).Any(Function(c) c.comando_tipo = solicitar), 40)
                                                 enviar(ComandoTipo.mesa_salvar_pagamento, New IntegracaoBriveVo.API.Models.BriveVo.API.ComandoParametro With {
                                                     .pagamento_descricao = forma, .valor = dinheiro, .comando_origem = ComandosPendentes(servidor, garcom).Single().parametros.comando_origem})
                                                 ' Told how it ended: a message past "Aguarde a emissao", or the balance asked for. An NFC-e
                                                 ' window an error left open is closed as its Voltar does, so that the test fails instead of hanging.
                                                 Dim terminou = Function() ComandosPendentes(servidor, garcom).Skip(1).Any(Function(c) c.comando_tipo = solicitar OrElse Not If(c.parametros.mensagem, "Aguarde").StartsWith("Aguarde"))
                                                 If Not Aguardar(terminou, 90) Then
                                                     FecharNotasAbertas()
                                                     Aguardar(terminou, 20)
                                                 End If
                                                 painel.Close()
                                             End Sub
                    relogio.Start()
                    Tecla(principal, Keys.F10)
                End Using
                Return ComandosPendentes(servidor, garcom)
            End Using
        Finally
            ' The commands' worker goes on: with no profile it does nothing more.
            MireriaConfig.SELFHOST_Config = Nothing
            MireriaConfig.Modulos_HabilitarBar = False
        End Try
    End Function

    ''' <summary>
    ''' A device's close of a two-item table (17,50), then its 20,00 in cash: the device is
    ''' told it is done; the till holds the table's sale (its items, the payment, the change) with its
    ''' NFC-e authorized, and the table and its advances are gone.
    ''' </summary>
    <Fact>
    Public Sub MesaPagaNoDispositivoSaiComNFCeELiberaAMesa()
        Dim operador = LogarOperador()
        Dim sefaz = PrepararNFCe()
        Util.Sessao.VendedorLogado = operador
        Dim numero = MesaDeDoisItens(operador)
        Try
            Dim recebidos = PagarMesaNoDispositivo(numero, operador, 20D)

            Assert.Contains("Finalizado :)", recebidos.Select(Function(c) c.parametros.mensagem))
            Dim venda = VendaDaMesaComNFCe(numero, operador)
            Assert.Equal({("ESPÉCIE", 17.5D)}, PagamentosSalvos(venda).Select(Function(p) (CStr(p("Descricao")), CDec(p("ValorPago")))))
            Dim conexao = StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Bar)
            Assert.Null(New Global.Mireria.DataManager.Controle.ControleMesa(conexao).BuscarById(numero))
            Assert.Empty(New Global.Mireria.DataManager.Controle.ControleMesaAdiantamento(conexao).BuscarByWhere($"PedidoID = {numero}"))
        Finally
            EncerrarNFCe(sefaz)
            LiberarMesa(numero)
        End Try
    End Sub

    ''' <summary>The device's 20,00 in a form the till has not registered closes the table all the same.</summary>
    <Fact>
    Public Sub MesaPagaNoDispositivoEmFormaNaoCadastradaSaiComNFCe()
        Dim operador = LogarOperador()
        Dim sefaz = PrepararNFCe()
        Util.Sessao.VendedorLogado = operador
        Dim numero = MesaDeDoisItens(operador)
        Try
            Assert.Contains("Finalizado :)", PagarMesaNoDispositivo(numero, operador, 20D, "Vale Refeição").Select(Function(c) c.parametros.mensagem))
            VendaDaMesaComNFCe(numero, operador)
        Finally
            EncerrarNFCe(sefaz)
            LiberarMesa(numero)
        End Try
    End Sub

    ''' <summary>
    ''' A device's cash short of the bill (10,00 of 17,50): the table stays open, the payment kept as
    ''' its advance, and the rest asked of the device.
    ''' </summary>
    <Fact>
    Public Sub PagamentoAbaixoDaContaNoDispositivoFicaComoAdiantamentoDaMesa()
        PrepararCaixa()
        Dim operador = LogarOperador()
        Dim numero = MesaDeDoisItens(operador)
        Try
            Dim recebidos = PagarMesaNoDispositivo(numero, operador, 10D)

            Dim conexao = StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Bar)
            Assert.NotNull(New Global.Mireria.DataManager.Controle.ControleMesa(conexao).BuscarById(numero))
            Assert.Equal({("ESPÉCIE", 10D)}, New Global.Mireria.DataManager.Controle.ControleMesaAdiantamento(conexao).BuscarByWhere($"PedidoID = {numero}").Select(Function(a) (a.Descricao, CDec(a.ValorPago))))
            Assert.Equal({17.5D, 7.5D}, recebidos.Where(Function(c) c.comando_tipo = CStr(CInt(ComandoTipo.mesa_solicitar_pagamento))).Select(Function(c) c.parametros.total))
        Finally
            LiberarMesa(numero)
        End Try
    End Sub

End Class
