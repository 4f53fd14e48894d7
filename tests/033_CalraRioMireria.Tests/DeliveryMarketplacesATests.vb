Imports Mireria.Configuracao
Imports CalraRio.Mireria
Imports NorteNex.Integracao.API.Controllers
Imports NorteNex.Integracao.API.Models
Imports NorteNex.Integracao.API.Models.Enums
Imports NorteNexServer
Imports PedeAiServer
Imports Newtonsoft.Json.Linq
Imports StandInHttp

''' <summary>
''' The delivery manager's NorteNex and Pede.ai orders over their stand-ins (stubs/NorteNexServer,
''' stubs/PedeAiServer, each on a data file of its own): polled onto the manager's cards, accepted
''' and dispatched there (the stand-in sees it; printed on accept), cancelled at the marketplace or from the manager.
''' </summary>
Partial Public Class InicioTests

    <Fact>
    Public Sub PedidosDoNorteNexEntramNoGerenciadorSaoAceitosDespachadosECancelados()
        PrepararDelivery()
        Dim pizza = SentarMercadoria(30D), suco = SentarMercadoria(8D)
        Dim sufixo = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim pedido = Function(id As String) New JObject From {
            {"merchantId", "mer-1"}, {"id", id}, {"shortId", id}, {"status", "PLACED"}, {"createdAt", "2030-03-05T19:00:00"},
            {"customer", New JObject From {{"name", "CLIENTE " & id}, {"phoneDdd", "044"}, {"phoneNumber", "999990001"}}},
            {"delivery", New JObject From {{"method", "merchant-delivery"}, {"address", New JObject From {{"street", "Rua das Flores"}, {"streetNumber", "200"}, {"neighborhood", "Zona 7"}}}}},
            {"items", New JArray(New JObject From {{"code", CStr(pizza.ID)}, {"name", "Pizza"}, {"quantity", 1}, {"unitPrice", 30}, {"total", 30}},
                                 New JObject From {{"code", CStr(suco.ID)}, {"name", "Suco"}, {"quantity", 2}, {"unitPrice", 8}, {"total", 16}})},
            {"subtotal", 46}, {"deliveryFee", 5}, {"total", 51}, {"payments", New JArray(New JObject From {{"method", "CASH"}, {"value", 51}, {"changeFor", 100}})}}
        Dim dados As New JObject From {
            {"tokenExpiresIn", 3600}, {"users", JArray.Parse("[{""username"":""loja@nortenex.test"",""password"":""senha"",""id"":""mer-1"",""role"":""MERCHANT""}]")},
            {"merchants", New JObject}, {"categories", New JArray}, {"products", New JArray}, {"orders", New JArray(pedido("A" & sufixo), pedido("B" & sufixo))}}
        Dim arquivo = IO.Path.GetTempFileName()
        IO.File.WriteAllText(arquivo, dados.ToString())
        MireriaConfig.NorteNex_Ativado = True
        MireriaConfig.NorteNex_AmbienteTeste = True
        MireriaConfig.NorteNex_Username = "loja@nortenex.test"
        MireriaConfig.NorteNex_Password = "senha"
        MireriaConfig.NorteNex_ImprimirDeliveryAoAceitar = True
        MireriaConfig.PMTipoImpressao = Global.Mireria.Configuracao.Enuns.TipoImpressao.Spooler
        MireriaConfig.PMPorta = "PDF"
        Dim antes = PdfsNaFila()
        Using servidor As New ServidorNorteNex(Portas.Livre(), arquivo)
            servidor.Start()
            ApiController.BaseUrlHomo = servidor.Url
            Dim plataforma As New ApiController(New ApiConfig With {.Username = "loja@nortenex.test", .Password = "senha"})
            Dim statusNoNorteNex = Function(id As String) CStr(plataforma.GetOrder(Of JObject)(id).Data("status"))
            Try
                Dim mensagens = Janelas(
                    Sub()
                        Using frm As New frmDeliveryManager()
                            frm.Show()
                            Application.DoEvents()
                            Chamar(frm, "BuscarPedidosIntegracoes")
                            Dim cartao = Function(id As String) frm.DeliveryListControl1.Cartoes.Single(Function(c) CType(c.Tag, Global.Mireria.DataManager.Modelo.Delivery).ReferenciaId = id)
                            Assert.Contains("CLIENTE A" & sufixo, cartao("A" & sufixo).Controls("lblLinha1").Text)
                            Assert.Equal("INTEGRATED", statusNoNorteNex("A" & sufixo))
                            CType(cartao("A" & sufixo).Controls("btnAcao"), Button).PerformClick()
                            Assert.Equal("CONFIRMED", statusNoNorteNex("A" & sufixo))
                            Assert.Equal(1, NovosPdfs(antes))
                            Assert.Equal("Despachar", cartao("A" & sufixo).Controls("btnAcao").Text)
                            CType(cartao("A" & sufixo).Controls("btnAcao"), Button).PerformClick()
                            Assert.Equal("DISPATCHED", statusNoNorteNex("A" & sufixo))
                            ' The store cancels B on NorteNex's side: the manager shows it cancelled.
                            Assert.True(plataforma.SetOrderStatus(Of Object)("B" & sufixo, OrderStatus.CANCELED, "Cliente desistiu").Sucess)
                            Chamar(frm, "BuscarPedidosIntegracoes")
                            Assert.StartsWith("CANCELADO", cartao("B" & sufixo).Controls("lblLinha2").Text)
                        End Using
                    End Sub)
                Assert.Empty(mensagens)
            Finally
                MireriaConfig.NorteNex_Ativado = False
                MireriaConfig.NorteNex_ImprimirDeliveryAoAceitar = False
            End Try
        End Using
        Dim contexto As New DeliveryContextDB()
        Dim salvo = Function(id As String) contexto.Delivery.BuscarByField("ReferenciaId", id).Single()
        Dim despachado = salvo("A" & sufixo)
        Assert.Equal({CObj(CInt(Global.Mireria.DataManager.Modelo.Delivery.StatusEnum.DESPACHADO)), 51.0, "Zona 7"}, {CObj(despachado.Status), despachado.Total, despachado.EntregaBairro})
        Assert.Equal({(pizza.ID, 1.0), (suco.ID, 2.0)}, contexto.DeliveryItens.BuscarByField("DeliveryUuid", despachado.Uuid).OrderBy(Function(i) i.Ordem).Select(Function(i) (i.CodigoMercadoria, i.QuantidadeVendida)))
        Dim cancelado = salvo("B" & sufixo)
        Assert.Equal({True, CInt(Global.Mireria.DataManager.Modelo.Delivery.CancelamentoOrigemEnum.NORTENEX), "Cliente desistiu"},
                     {cancelado.Cancelado, CObj(cancelado.CancelamentoOrigem), cancelado.CancelamentoMotivo})
    End Sub

    <Fact>
    Public Sub PedidosDoPedeaiEntramNoGerenciadorSaoAceitosDespachadosERecusados()
        PrepararDelivery()
        Dim pizza = SentarMercadoria(30D)
        Dim loja = Guid.NewGuid().ToString("N").Substring(0, 8), numero = CInt(DateTime.Now.Ticks Mod 1000000000)
        Dim pedido = Function(id As Integer) New JObject From {
            {"id", id}, {"merchant_id", loja}, {"client_name", "CLIENTE " & id}, {"order_date", "2030-03-05"}, {"order_time", "19:30"},
            {"status", "pending"}, {"voucher_amount", 10}, {"voucher_type", "percentage"}, {"sub_total", 60}, {"delivery_charge", 6}, {"total", 60},
            {"order_change", 100}, {"payment_method", "cod"}, {"payment_provider_name", "Dinheiro"}, {"trans_type", "delivery"}, {"leveai_enabled", True},
            {"order_address", New JObject From {{"street", "Rua das Flores, 200"}, {"area_name", "Zona 7"}, {"city", "Maringá"}, {"state", "PR"}}},
            {"items", New JArray(New JObject From {{"id", 1}, {"pdv_external_id", CStr(pizza.ID)}, {"name", "Pizza"}, {"price", 30}, {"qtd", 2}, {"discount", 0}, {"order_notes", "Sem cebola"},
                                                   {"addon_categories", JArray.Parse("[{""id"":7,""name"":""Bordas"",""addons"":[[{""name"":""Catupiry"",""price"":0}]]}]")}})}}
        Dim dados As New JObject From {
            {"tokens", New JObject From {{"YOUR_SANDBOX_ACCESS_TOKEN", New JArray(loja)}}},
            {"merchants", New JArray(New JObject From {{"id", loja}, {"name", "Loja"}, {"items", JArray.Parse(
                "[{""id"":301,""pdv_external_id"":""PIZ"",""name"":""Pizza Calabresa"",""sequence"":1,""status"":""active"",""available"":true,""category_name"":""Pizzas"",""prices"":[{""price"":39.9,""size_id"":1}],""sub_categories"":[]}]")}})},
            {"orders", New JArray(pedido(numero), pedido(numero + 1))}}
        Dim arquivo = IO.Path.GetTempFileName()
        IO.File.WriteAllText(arquivo, dados.ToString())
        MireriaConfig.Pedeai_Ativado = True
        MireriaConfig.Pedeai_AmbienteTeste = True
        MireriaConfig.Pedeai_MerchantId = loja
        Using servidor As New ServidorPedeAi(Portas.Livre(), arquivo)
            servidor.Start()
            PedeAi.Api.Controller.ServiceController.UrlHomologacao = servidor.Url
            Dim plataforma As New PedeAi.Api.Controller.ServiceController(New PedeAi.Api.Models.ConfigModel With {.MerchantId = loja, .AmbienteHomologacao = True})
            Dim cardapio = ""
            Dim statusNoPedeai = Function(id As Integer) CStr(JObject.Parse(plataforma.GetOrderDetails(CStr(id)).Data)("order")("status"))
            Try
                Dim mensagens = Janelas(
                    Sub()
                        Using frm As New frmDeliveryManager()
                            frm.Show()
                            Application.DoEvents()
                            Chamar(frm, "BuscarPedidosIntegracoes")
                            Dim cartao = Function(id As Integer) frm.DeliveryListControl1.Cartoes.Single(Function(c) CType(c.Tag, Global.Mireria.DataManager.Modelo.Delivery).ReferenciaId = CStr(id))
                            Assert.Contains("CLIENTE " & numero, cartao(numero).Controls("lblLinha1").Text)
                            CType(cartao(numero).Controls("btnAcao"), Button).PerformClick()
                            Assert.Equal("accepted", statusNoPedeai(numero))
                            CType(cartao(numero).Controls("btnAcao"), Button).PerformClick()
                            Assert.Equal("dispatched", statusNoPedeai(numero))
                            ' The second is refused from the manager (F7, answered Yes).
                            Chamar(frm, "MostrarDetalhes", CType(cartao(numero + 1).Tag, Global.Mireria.DataManager.Modelo.Delivery))
                            frm.btnCancelar.PerformClick()
                            Assert.Equal("refused", statusNoPedeai(numero + 1))
                            Assert.StartsWith("CANCELADO", cartao(numero + 1).Controls("lblLinha2").Text)
                            ' F4: the menu, its item turned off from the action column.
                            frm.btnCardapioPedeai.PerformClick()
                        End Using
                    End Sub,
                    Function(janela)
                        Dim grid = TryCast(janela.Controls("gridCardapio"), DataGridView)
                        If grid IsNot Nothing Then
                            If grid.Rows.Count = 0 OrElse janela.Tag IsNot Nothing Then Return True
                            janela.Tag = "respondida"
                            cardapio = $"{grid.Rows(0).Cells("Descricao").Value} {grid.Rows(0).Cells("Preco").Value}"
                            Chamar(grid, "OnCellClick", New DataGridViewCellEventArgs(grid.Columns("Acoes").Index, 0))
                            janela.Close()
                            Return True
                        End If
                        If Not If(TextoMensagem(janela), "").StartsWith("Cancelar o pedido") Then Return False
                        janela.DialogResult = DialogResult.Yes
                        Return True
                    End Function)
                Assert.Empty(mensagens)
            Finally
                MireriaConfig.Pedeai_Ativado = False
            End Try
            Assert.Equal("Pizza Calabresa 39,90", cardapio)
            Assert.False(CBool(JObject.Parse(plataforma.GetMenus().Data)("items")(0)("available")))
            ' Leve Aí's driver was called on dispatch; the refusal carried the manager's reason.
            Assert.Contains("""drive_call"" : true", servidor.Corpos(servidor.Requisicoes.LastIndexOf($"PUT /api/v1/orders/{numero}/statuses/advance")))
            Assert.Contains("reason=Cancelado", servidor.Corpos(servidor.Requisicoes.IndexOf($"PUT /api/v1/orders/{numero + 1}/statuses/refuse")))
        End Using
        Dim contexto As New DeliveryContextDB()
        Dim despachado = contexto.Delivery.BuscarByField("ReferenciaId", CStr(numero)).Single()
        ' Two pizzas of 30, 10% off, 6 of delivery; the border chosen goes with the note.
        Assert.Equal({CObj(CInt(Global.Mireria.DataManager.Modelo.Delivery.StatusEnum.DESPACHADO)), 60.0, 6.0, 60.0}, {CObj(despachado.Status), despachado.Subtotal, despachado.Desconto, despachado.Total})
        Assert.Equal("Sem cebola + Catupiry", contexto.DeliveryItens.BuscarByField("DeliveryUuid", despachado.Uuid).Single().Observacoes)
        Assert.True(contexto.Delivery.BuscarByField("ReferenciaId", CStr(numero + 1)).Single().Cancelado)
    End Sub

    <Fact>
    Public Sub MenuIFoodAbreALojaESalvaSeusHorarios()
        Dim dados As New JObject From {
            {"clientes", JArray.Parse("[{""clientId"":""YOUR_PROD_CLIENT_ID"",""clientSecret"":""YOUR_PROD_CLIENT_SECRET""}]")},
            {"autorizacoes", JArray.Parse("[{""authorizationCode"":""CODIGO-LOJA-1"",""authorizationCodeVerifier"":""VERIFICADOR-LOJA-1""}]")},
            {"motivosCancelamento", New JArray()}, {"pedidos", New JArray()},
            {"lojas", JArray.Parse("[{""detalhes"":{""id"":""loja-1""},""status"":[{""operation"":""DELIVERY"",""available"":""false"",""state"":""CLOSED""}],""horarios"":[{""id"":""6f1c2b7e-0d4a-4c55-9a61-1b2c3d4e5f60"",""dayOfWeek"":""MONDAY"",""start"":""08:00:00"",""duration"":240}],""pausas"":[]}]")}}
        Dim arquivo = IO.Path.GetTempFileName()
        IO.File.WriteAllText(arquivo, dados.ToString())
        MireriaConfig.IFOOD_Homologacao = False
        MireriaConfig.IFOOD_MerchanteId = "loja-1"
        MireriaConfig.IFOOD_AtivationCode = "CODIGO-LOJA-1"
        MireriaConfig.IFOOD_AutrizationCodeVerifier = "VERIFICADOR-LOJA-1"
        MireriaConfig.IFOOD_Token = ""
        Using servidor As New IFoodServer.ServidorIFood(Portas.Livre(), arquivo)
            servidor.Start()
            IFood.API.Controllers.ServiceController.URL_BASE = servidor.Url
            Try
                Dim mensagens = Janelas(
                    Sub()
                        Using menu As New Delivery.IfoodSuperIntegradoras.frmSuperIntegradoraMenu()
                            menu.Show()
                            Chamar(menu, "imgOpcaoTres_Click", menu, EventArgs.Empty)
                            Chamar(menu, "imgOpcaoDois_Click", menu, EventArgs.Empty)
                        End Using
                    End Sub,
                    Function(janela)
                        Dim horarios = TryCast(janela, Delivery.IfoodSuperIntegradoras.frmSuperIntegradoraHorarios)
                        If horarios IsNot Nothing Then
                            If horarios.Tag IsNot Nothing Then Return True
                            horarios.Tag = "respondida"
                            ' A shift changed and one added, then saved.
                            Dim turnos = CType(horarios.gridHorarios.DataSource, ComponentModel.BindingList(Of IFood.API.IFoodModels.ShiftModel))
                            turnos(0).Start = "10:00:00"
                            turnos.Add(New IFood.API.IFoodModels.ShiftModel With {.DayOfWeek = "SATURDAY", .Start = "18:00:00", .Duration = 300})
                            horarios.BeginInvoke(Sub() horarios.btnSalvar.PerformClick())
                            Return True
                        End If
                        If Not If(TextoMensagem(janela), "").StartsWith("Abrir a loja no iFood?") Then Return False
                        janela.DialogResult = DialogResult.Yes
                        Return True
                    End Function)
                Assert.Equal({"Aviso: Loja aberta no iFood.", "Aviso: Horários salvos."}, mensagens)
            Finally
                MireriaConfig.IFOOD_Token = ""
            End Try
            Dim loja As New IFood.API.Controllers.ServiceController(New IFood.API.Models.ConfigModel With {.MerchantId = "loja-1", .AutorizationCode = "CODIGO-LOJA-1", .AutorizationCodeVerifier = "VERIFICADOR-LOJA-1"})
            loja.GetToken()
            Assert.Equal("true", CStr(JArray.Parse(loja.GetMerchantStatus().Data)(0)("available")))
            Assert.Equal({"MONDAY 10:00:00 240", "SATURDAY 18:00:00 300"},
                         JObject.Parse(loja.GetMerchantOpeningHours().Data)("shifts").Select(Function(t) $"{t("dayOfWeek")} {t("start")} {t("duration")}"))
        End Using
    End Sub

End Class
