Imports Mireria.Configuracao
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria
Imports IFood.API.Controllers
Imports IFood.API.Enums
Imports IFoodServer
Imports Newtonsoft.Json.Linq
Imports StandInHttp

''' <summary>
''' The delivery manager: opened by F7 under Modulos_DeliveryNovo; the iFood orders it polls from the
''' stand-in (stubs/IFoodServer) shown on its cards, accepted and marked ready there, and the one
''' iFood cancels shown as cancelled.
''' </summary>
Partial Public Class InicioTests

    <Fact>
    Public Sub F7AbreOGerenciadorDeDelivery()
        PrepararDelivery()
        MireriaConfig.IFOOD_Ativado = False
        MireriaConfig.Modulos_DeliveryNovo = True
        Using principal As New frmPrincipal
            principal.Show()
            Application.DoEvents()
            Assert.Equal({GetType(frmDeliveryManager)}, Telas(principal, Sub() Tecla(principal, Keys.F7)))
        End Using
    End Sub

    <Fact>
    Public Sub PedidosDoIFoodEntramNoGerenciadorSaoAceitosProntosECancelados()
        PrepararDelivery()
        Dim pizza = SentarMercadoria(30D), suco = SentarMercadoria(8D)
        Dim sufixo = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim pedido = Function(id As String, nome As String) New JObject From {
            {"id", id}, {"displayId", id}, {"category", "FOOD"}, {"orderType", "TAKEOUT"}, {"orderTiming", "IMMEDIATE"}, {"createdAt", "2030-03-05T19:00:00Z"},
            {"customer", New JObject From {{"id", "c"}, {"name", nome}, {"documentNumber", ""}, {"phone", New JObject From {{"number", "0800"}, {"localizer", "1"}}}}},
            {"items", New JArray(New JObject From {{"id", "i1"}, {"index", 1}, {"name", "Pizza"}, {"externalCode", CStr(pizza.ID)}, {"quantity", 1}, {"unitPrice", 30}, {"totalPrice", 30}},
                                 New JObject From {{"id", "i2"}, {"index", 2}, {"name", "Suco"}, {"externalCode", CStr(suco.ID)}, {"quantity", 2}, {"unitPrice", 8}, {"totalPrice", 16}})},
            {"total", New JObject From {{"subTotal", 46}, {"deliveryFee", 0}, {"benefits", 0}, {"orderAmount", 46}}},
            {"takeout", New JObject From {{"mode", "DEFAULT"}}}}
        Dim dados As New JObject From {
            {"clientes", JArray.Parse("[{""clientId"":""YOUR_PROD_CLIENT_ID"",""clientSecret"":""YOUR_PROD_CLIENT_SECRET""}]")},
            {"autorizacoes", JArray.Parse("[{""authorizationCode"":""CODIGO-LOJA-1"",""authorizationCodeVerifier"":""VERIFICADOR-LOJA-1""}]")},
            {"motivosCancelamento", New JArray()}, {"lojas", New JArray()},
            {"pedidos", New JArray(pedido("A" & sufixo, "CLIENTE A " & sufixo), pedido("B" & sufixo, "CLIENTE B " & sufixo))}}
        Dim arquivo = IO.Path.GetTempFileName()
        IO.File.WriteAllText(arquivo, dados.ToString())
        MireriaConfig.IFOOD_Ativado = True
        MireriaConfig.IFOOD_Homologacao = False
        MireriaConfig.IFOOD_MerchanteId = "loja-1"
        MireriaConfig.IFOOD_AtivationCode = "CODIGO-LOJA-1"
        MireriaConfig.IFOOD_AutrizationCodeVerifier = "VERIFICADOR-LOJA-1"
        MireriaConfig.IFOOD_Token = ""
        Using servidor As New ServidorIFood(Portas.Livre(), arquivo)
            servidor.Start()
            ServiceController.URL_BASE = servidor.Url
            Dim ifood As New ServiceController(New IFood.API.Models.ConfigModel With {.MerchantId = "loja-1", .AutorizationCode = "CODIGO-LOJA-1", .AutorizationCodeVerifier = "VERIFICADOR-LOJA-1"})
            ifood.GetToken()
            ' What the stand-in recorded of the order: the events of its actions, waiting to be polled.
            Dim eventosNoIFood = Function(id As String) JArray.Parse(ifood.GetNewOrdersEvents().Data).Where(Function(ev) CStr(ev("orderId")) = id).Select(Function(ev) CStr(ev("code"))).ToList()
            Try
                Dim mensagens = Janelas(
                    Sub()
                        Using frm As New frmDeliveryManager()
                            frm.Show()
                            Application.DoEvents()
                            Chamar(frm, "BuscarPedidosIntegracoes")
                            Dim cartao = Function(id As String) frm.DeliveryListControl1.Cartoes.Single(Function(c) CType(c.Tag, Global.Mireria.DataManager.Modelo.Delivery).IntegracaoId = id)
                            Assert.Contains("CLIENTE A " & sufixo, cartao("A" & sufixo).Controls("lblLinha1").Text)
                            Assert.Equal("Aceitar", cartao("A" & sufixo).Controls("btnAcao").Text)
                            CType(cartao("A" & sufixo).Controls("btnAcao"), Button).PerformClick()
                            Assert.Equal("Pronto", cartao("A" & sufixo).Controls("btnAcao").Text)
                            CType(cartao("A" & sufixo).Controls("btnAcao"), Button).PerformClick()
                            Assert.Equal({"CFM", "RTP"}, eventosNoIFood("A" & sufixo))
                            ifood.SetOrderStatus("B" & sufixo, StatusOrderEdit.ACCEPT_CANCELATION)
                            Chamar(frm, "BuscarPedidosIntegracoes")
                            Assert.StartsWith("CANCELADO", cartao("B" & sufixo).Controls("lblLinha2").Text)
                        End Using
                    End Sub)
                Assert.Empty(mensagens)
            Finally
                MireriaConfig.IFOOD_Ativado = False
            End Try
        End Using
        Dim contexto As New DeliveryContextDB()
        Dim salvo = Function(id As String) contexto.Delivery.BuscarByField("ReferenciaId", id).Single()
        Dim aceito = salvo("A" & sufixo)
        Assert.Equal({CObj(CInt(Global.Mireria.DataManager.Modelo.Delivery.StatusEnum.RETIRADA)), False, 46.0},
                     {CObj(aceito.Status), aceito.Cancelado, aceito.Total})
        Assert.Equal({(pizza.ID, 1.0), (suco.ID, 2.0)}, contexto.DeliveryItens.BuscarByField("DeliveryUuid", aceito.Uuid).OrderBy(Function(i) i.Ordem).Select(Function(i) (i.CodigoMercadoria, i.QuantidadeVendida)))
        Dim cancelado = salvo("B" & sufixo)
        Assert.Equal({True, CInt(Global.Mireria.DataManager.Modelo.Delivery.CancelamentoOrigemEnum.IFOOD)}, {cancelado.Cancelado, CObj(cancelado.CancelamentoOrigem)})
    End Sub

    <Fact>
    Public Sub PedidoDoIFoodFinalizadoNoGerenciadorESalvoComASuaOrigem()
        PrepararDelivery()
        PrepararCaixa()
        MireriaConfig.IFOOD_Ativado = False
        Dim pizza = SentarMercadoria(30D)
        ' The order as the manager keeps an accepted iFood order.
        Dim contexto As New DeliveryContextDB()
        Dim pedido As New Global.Mireria.DataManager.Modelo.Delivery With {.OrigemChoice = Global.Mireria.DataManager.Modelo.Delivery.OrigemEnum.IFOOD,
            .StatusChoice = Global.Mireria.DataManager.Modelo.Delivery.StatusEnum.COZINHA, .ClienteNome = "CLIENTE IFOOD", .Subtotal = 30, .Total = 30,
            .Observacao = "IFOOD " & Guid.NewGuid().ToString("N").Substring(0, 12)}
        pedido.ID = contexto.Delivery.Inserir(pedido)
        contexto.DeliveryItens.Inserir(New DeliveryItem With {.DeliveryUuid = pedido.Uuid, .CodigoMercadoria = pizza.ID, .Descricao = pizza.Descricao, .QuantidadeVendida = 1, .PrecoVendido = 30, .Total = 30, .Ordem = 1})
        Dim total As String = Nothing
        Assert.Empty(FinalizarNoGerenciador(pedido.Uuid, total))
        Assert.Equal("30,00", total)
        Assert.Equal("iFood", Consultar("SELECT IntegracaoDelivery FROM A_CAIXA_VENDA WHERE Observacao = @valor", pedido.Observacao).Rows.Cast(Of DataRow)().Single()(0))
    End Sub

    ''' <summary>The deliveries' database (a MesaConfig row gives its version) and the logged-in operator.</summary>
    Private Shared Sub PrepararDelivery()
        LogarOperador()
        Dim mesas As New ControleMesaConfig(StringConexaoFactory.GetDefaultStringConnectionMesas)
        If mesas.BuscarTodos().Count = 0 Then mesas.Inserir(New MesaConfig With {.VersaoBanco = 32})
    End Sub

End Class
