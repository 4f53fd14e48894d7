Imports Mireria.Configuracao
Imports CalraRio.Mireria
Imports Newtonsoft.Json.Linq
Imports StandInHttp
Imports PedidoDelivery = Mireria.DataManager.Modelo.Delivery

''' <summary>
''' The delivery manager's AiqFome, UberEats and QuadeRix orders, polled from their stand-ins
''' (stubs/AiqFomeServer, UberEatsServer, QuadeRixServer: their data files with this run's orders and
''' products), accepted / made ready / cancelled there; the catalogue buttons; the courier status the
''' SoftDelivery stand-in (stubs/AlrarelDeliveryIntegration, in memory) gives an order.
''' </summary>
Partial Public Class InicioTests

    <Fact>
    Public Sub PedidosDoAiqFomeEntramNoGerenciadorSaoAceitosProntosECancelados()
        PrepararDelivery()
        Dim pizza = SentarMercadoria(54.9D), guarana = SentarMercadoria(12D)
        ' The stand-in's order ids are numbers; this run's are its own.
        Dim entrega = CStr(New Random().Next(10000000, 99999999)), retirada = CStr(CInt(entrega) + 1)
        Dim arquivo = DadosDoStandIn("aiqfome.json",
            Sub(dados)
                Dim pedidos = CType(dados("pedidos"), JArray)
                pedidos(2).Remove()
                pedidos(0)("id") = entrega : pedidos(0)("items")(0)("sku") = CStr(pizza.ID) : pedidos(0)("items")(1)("sku") = CStr(guarana.ID)
                pedidos(1)("id") = retirada : pedidos(1)("items")(0)("sku") = CStr(pizza.ID)
                For Each p In pedidos : p("created_at") = Date.Now.ToString("yyyy-MM-ddTHH:mm:ss") : Next
            End Sub)
        Using servidor As New AiqFomeServer.ServidorAiqFome(Portas.Livre(), arquivo)
            servidor.Start()
            PrepararAiqFome(servidor)
            Dim aiq As New AiqFome.Api.Controller.ServiceController(New AiqFome.Api.Models.ConfigModel With {.AmbienteHomologacao = True, .UserName = "pizzaria@teste.example", .Password = "senha123"})
            Dim noAiqFome = Function(id As String) JObject.Parse(aiq.GetOrderDetails(id).Data)("data")
            Try
                Dim mensagens = Janelas(
                    Sub()
                        NoGerenciador(
                            Sub(frm, cartao)
                                Assert.Contains("Ana Souza", cartao(entrega).Controls("lblLinha1").Text)
                                Clicar(cartao(retirada), "Aceitar")
                                Clicar(cartao(retirada), "Pronto")
                                Assert.Equal({True, True}, {CBool(noAiqFome(retirada)("is_read")), CBool(noAiqFome(retirada)("is_ready"))})
                                servidor.CancelarPedido(entrega, "Cliente desistiu", "user")
                                Chamar(frm, "BuscarPedidosIntegracoes")
                                Assert.StartsWith("CANCELADO", cartao(entrega).Controls("lblLinha2").Text)
                            End Sub)
                    End Sub)
                Assert.Empty(mensagens)
            Finally
                MireriaConfig.AiqFome_Ativado = False
            End Try
        End Using
        Dim cancelado = PedidoSalvo(entrega)
        Assert.Equal({True, CInt(PedidoDelivery.CancelamentoOrigemEnum.CLIENTE), CObj("Cliente desistiu"), 92.9},
                     {cancelado.Cancelado, CObj(cancelado.CancelamentoOrigem), cancelado.CancelamentoMotivo, Math.Round(cancelado.Total, 2)})
        Assert.Equal(CInt(PedidoDelivery.StatusEnum.RETIRADA), PedidoSalvo(retirada).Status)
    End Sub

    <Fact>
    Public Sub PedidosDoUberEatsEntramNoGerenciadorSaoAceitosECancelados()
        PrepararDelivery()
        Dim lanche = SentarMercadoria(29.9D), refrigerante = SentarMercadoria(7D)
        Dim sufixo = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim arquivo = DadosDoStandIn("ubereats.json",
            Sub(dados)
                Dim pedidos = CType(dados("orders"), JArray)
                pedidos(2).Remove()
                pedidos(0)("id") = "U1" & sufixo : pedidos(0)("display_id") = "U1" & sufixo : pedidos(0)("cart")("items")(0)("external_data") = CStr(lanche.ID)
                pedidos(1)("id") = "U2" & sufixo : pedidos(1)("display_id") = "U2" & sufixo : pedidos(1)("cart")("items")(0)("external_data") = CStr(refrigerante.ID)
                For Each p In pedidos : p("placed_at") = Date.UtcNow.ToString("yyyy-MM-ddTHH:mm:ssZ") : Next
            End Sub)
        PrepararUberEats()
        Using servidor As New UberEatsServer.ServidorUberEats(Portas.Livre(), arquivo)
            servidor.Start()
            ApontarUberEats(servidor)
            Dim uber As New UberEats.Api.Controller.ServiceController(New UberEats.Api.Models.ConfigModel With {.ClientId = "cliente-uber", .ClientSecret = "segredo-uber", .StoreId = "loja-1"})
            Try
                Dim mensagens = Janelas(
                    Sub()
                        NoGerenciador(
                            Sub(frm, cartao)
                                Assert.Contains("Maria S.", cartao("U1" & sufixo).Controls("lblLinha1").Text)
                                Clicar(cartao("U1" & sufixo), "Aceitar")
                                Assert.Equal("ACCEPTED", CStr(JObject.Parse(uber.GetOrderDetails("U1" & sufixo).Data)("current_state")))
                                ' UberEats cancels the other one.
                                Assert.True(uber.SetOrderStatus("U2" & sufixo, UberEats.Api.Enums.StatusStartPedido.CANCEL, "Loja fechada").Success)
                                Chamar(frm, "BuscarPedidosIntegracoes")
                                Assert.StartsWith("CANCELADO", cartao("U2" & sufixo).Controls("lblLinha2").Text)
                            End Sub)
                    End Sub)
                Assert.Empty(mensagens)
            Finally
                MireriaConfig.UberEats_Ativado = False
            End Try
        End Using
        Dim aceito = PedidoSalvo("U1" & sufixo)
        Assert.Equal({CObj(CInt(PedidoDelivery.StatusEnum.COZINHA)), "Av. Paulista", "1000", "Bela Vista", "Apto 42", 5.0, 69.8},
                     {CObj(aceito.Status), aceito.EntregaEndereco, aceito.EntregaNumero, aceito.EntregaBairro, aceito.EntregaComplemento, aceito.EntregaTaxa, Math.Round(aceito.Total, 2)})
        Assert.Equal({(lanche.ID, 2.0)}, New DeliveryContextDB().DeliveryItens.BuscarByField("DeliveryUuid", aceito.Uuid).Select(Function(i) (i.CodigoMercadoria, i.QuantidadeVendida)))
        Assert.True(PedidoSalvo("U2" & sufixo).Cancelado)
    End Sub

    <Fact>
    Public Sub PedidosDoQuadeRixEntramNoGerenciadorSaoAceitosDespachadosECancelados()
        PrepararDelivery()
        Dim pizza = SentarMercadoria(54.9D), guarana = SentarMercadoria(12D)
        Dim sufixo = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim arquivo = DadosDoStandIn("quaderix.json",
            Sub(dados)
                Dim pedidos = CType(dados("pedidos"), JArray)
                pedidos(2).Remove()
                pedidos(0)("cod_pedido") = "Q1" & sufixo : pedidos(0)("produtos")(0)("codigo") = CStr(pizza.ID) : pedidos(0)("produtos")(1)("codigo") = CStr(guarana.ID)
                pedidos(1)("cod_pedido") = "Q2" & sufixo : pedidos(1)("produtos")(0)("codigo") = CStr(guarana.ID)
                For Each p In pedidos : p("data") = Date.Now.ToString("yyyy-MM-dd HH:mm:ss") : Next
            End Sub)
        Using servidor As New QuadeRixServer.ServidorQuadeRix(Portas.Livre(), arquivo)
            servidor.Start()
            PrepararQuadeRix(servidor)
            Dim uai As New QuadeRix.Api.Controller.UaiController(New QuadeRix.Api.Models.ConfigModel With {.AmbienteHomologacao = True, .IdEstabelecimento = 101, .UrlHomologacao = servidor.Url})
            Dim noQuadeRix = Function(id As String) JObject.Parse(uai.GetOrderDetails(id).Data)("data")
            Try
                Dim mensagens = Janelas(
                    Sub()
                        NoGerenciador(
                            Sub(frm, cartao)
                                Assert.Contains("Maria Teste", cartao("Q1" & sufixo).Controls("lblLinha1").Text)
                                Clicar(cartao("Q1" & sufixo), "Aceitar")
                                Assert.Equal(1, CInt(noQuadeRix("Q1" & sufixo)("status")("id")))
                                Clicar(cartao("Q1" & sufixo), "Despachar")
                                Assert.Equal(1, CInt(noQuadeRix("Q1" & sufixo)("pedido_pronto")))
                                Chamar(cartao("Q2" & sufixo), "OnClick", EventArgs.Empty)
                                frm.btnCancelar.PerformClick()
                                Assert.StartsWith("CANCELADO", cartao("Q2" & sufixo).Controls("lblLinha2").Text)
                            End Sub)
                    End Sub,
                    Function(janela)
                        If Not If(TextoMensagem(janela), "").StartsWith("Cancelar o pedido Q2" & sufixo) Then Return False
                        janela.DialogResult = DialogResult.Yes
                        Return True
                    End Function)
                Assert.Empty(mensagens)
                Assert.Equal({CObj(2), "Cancelado pelo restaurante"}, {CObj(CInt(noQuadeRix("Q2" & sufixo)("status")("id"))), CStr(noQuadeRix("Q2" & sufixo)("motivo_cancelamento"))})
            Finally
                MireriaConfig.QuadeRix_Ativado = False
            End Try
        End Using
        Dim despachado = PedidoSalvo("Q1" & sufixo)
        Assert.Equal({CObj(CInt(PedidoDelivery.StatusEnum.DESPACHADO)), "Rua das Flores", "Centro", 8.0},
                     {CObj(despachado.Status), despachado.EntregaEndereco, despachado.EntregaBairro, despachado.EntregaTaxa})
        Assert.Equal({(pizza.ID, 1.0), (guarana.ID, 1.0)}, New DeliveryContextDB().DeliveryItens.BuscarByField("DeliveryUuid", despachado.Uuid).OrderBy(Function(i) i.Ordem).Select(Function(i) (i.CodigoMercadoria, i.QuantidadeVendida)))
    End Sub

    <Fact>
    Public Sub CardapiosDasIntegracoesMostramOsProdutosDaLoja()
        PrepararDelivery()
        Dim grades As New Dictionary(Of String, List(Of String))
        Using loja As New IFoodServer.ServidorIFood(Portas.Livre()), uber As New UberEatsServer.ServidorUberEats(Portas.Livre()), qx As New QuadeRixServer.ServidorQuadeRix(Portas.Livre()),
              servidorAiqFome As New AiqFomeServer.ServidorAiqFome(Portas.Livre())
            loja.Start()
            uber.Start()
            qx.Start()
            servidorAiqFome.Start()
            PrepararAiqFome(servidorAiqFome)
            IFood.API.Controllers.ServiceController.URL_BASE = loja.Url
            MireriaConfig.IFOOD_Ativado = True
            MireriaConfig.IFOOD_Homologacao = False
            MireriaConfig.IFOOD_MerchanteId = "loja-1"
            MireriaConfig.IFOOD_AtivationCode = "CODIGO-LOJA-1"
            MireriaConfig.IFOOD_AutrizationCodeVerifier = "VERIFICADOR-LOJA-1"
            MireriaConfig.IFOOD_Token = ""
            PrepararUberEats()
            ApontarUberEats(uber)
            PrepararQuadeRix(qx)
            Try
                Dim mensagens = Janelas(
                    Sub()
                        Using frm As New frmDeliveryManager()
                            frm.Show()
                            Application.DoEvents()
                            Tecla(frm, Keys.F5)
                            Tecla(frm, Keys.F6)
                            Tecla(frm, Keys.F9)
                        End Using
                    End Sub,
                    Function(janela)
                        If janela.Name <> "frmDeliveryCardapio" Then Return False
                        For Each grade In Todos(janela).OfType(Of DataGridView)()
                            ' F6's action column turns the first item off at AiqFome and suspends it at UberEats.
                            If grade.Name = "grdAiqfome" OrElse grade.Name = "grdUberEats" Then Chamar(grade, "OnCellClick", New DataGridViewCellEventArgs(grade.Columns.Cast(Of DataGridViewColumn)().Single(Function(c) c.DataPropertyName = "Acoes").Index, 0))
                            If grade.Name = "grdAiqfome" Then Continue For
                            grades(grade.Name) = grade.Rows.Cast(Of DataGridViewRow)().Select(Function(r) $"{r.DataBoundItem.Codigo} {r.DataBoundItem.Preco}").ToList()
                        Next
                        janela.Close()
                        Return True
                    End Function)
                Assert.Empty(mensagens)
            Finally
                MireriaConfig.IFOOD_Ativado = False
                MireriaConfig.IFOOD_Token = ""
                MireriaConfig.UberEats_Ativado = False
                MireriaConfig.QuadeRix_Ativado = False
                MireriaConfig.AiqFome_Ativado = False
            End Try
            Dim aiq As New AiqFome.Api.Controller.ServiceController(New AiqFome.Api.Models.ConfigModel With {.AmbienteHomologacao = True, .UserName = "pizzaria@teste.example", .Password = "senha123", .StoreId = "101"})
            Assert.True(CBool(JObject.Parse(aiq.GetMenuItemsByCategories("1").Data)("data")(0)("is_block")))
            Assert.Single(uber.Requisicoes, Function(r) r.StartsWith("POST /v2/eats/stores/loja-1/menus/items/"))
        End Using
        Assert.Equal({"101 42,00", "102 39,90", "201 12,00"}, grades("grdiFood"))
        Assert.Equal({"101 29,90", "102 7,00", "301 5,00"}, grades("grdUberEats"))
        Assert.Equal({"PZ01 54,90", "BB01 12,00"}, grades("grdQuadeRix"))
    End Sub

    <Fact>
    Public Sub StatusDoEntregadorNoSoftDeliveryChegaAoPedido()
        PrepararDelivery()
        Dim id = "S" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim pedido As New PedidoDelivery With {.StatusChoice = PedidoDelivery.StatusEnum.DESPACHADO, .DataHora = Date.Now, .IntegracaoId = id, .ReferenciaId = id, .ClienteNome = "CLIENTE " & id,
                                               .SoftDeliveryID = id, .SoftDeliveryStatus = "PENDING", .SoftDeliveryStatusDescription = "Procurando entregador"}
        pedido.ID = New DeliveryContextDB().Delivery.Inserir(pedido)
        ' The courier reaches the store.
        alrarel.delivery.integration.Api.Entregas.Atualizar(id, "ARRIVED_AT_STORE", "Entregador na loja")
        MireriaConfig.SoftDelivery_HabilitarIntegracao = True
        MireriaConfig.SoftDelivery_ClientId = "cliente"
        MireriaConfig.SoftDelivery_ClientSecret = "segredo"
        Try
            Dim mensagens = Janelas(
                Sub()
                    NoGerenciador(
                        Sub(frm, cartao)
                            Chamar(frm, "_softDeliveryTimer_Elapsed", frm, Nothing)
                            Chamar(cartao(id), "OnClick", EventArgs.Empty)
                            Assert.Equal("Entregador na loja", frm.lblStatusEntregaValue.Text)
                        End Sub)
                End Sub)
            Assert.Empty(mensagens)
        Finally
            MireriaConfig.SoftDelivery_HabilitarIntegracao = False
        End Try
        Assert.Equal("ARRIVED_AT_STORE", PedidoSalvo(id).SoftDeliveryStatus)
    End Sub

    ''' <summary>A stand-in's data file (beside the tests) as changed for this run, in a temporary file.</summary>
    Private Shared Function DadosDoStandIn(arquivo As String, mudar As Action(Of JObject)) As String
        Dim dados = JObject.Parse(IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, arquivo)))
        mudar(dados)
        Dim temporario = IO.Path.GetTempFileName()
        IO.File.WriteAllText(temporario, dados.ToString())
        Return temporario
    End Function

    ''' <summary>Opens the manager, polls its marketplaces and hands it on with the card of an order by its number.</summary>
    Private Shared Sub NoGerenciador(acao As Action(Of frmDeliveryManager, Func(Of String, Panel)))
        Using frm As New frmDeliveryManager()
            frm.Show()
            Application.DoEvents()
            Chamar(frm, "BuscarPedidosIntegracoes")
            acao(frm, Function(numero) frm.DeliveryListControl1.Cartoes.Single(Function(c) CType(c.Tag, PedidoDelivery).IntegracaoId = numero))
        End Using
    End Sub

    ''' <summary>The card's action button, which must read acao.</summary>
    Private Shared Sub Clicar(cartao As Panel, acao As String)
        Assert.Equal(acao, cartao.Controls("btnAcao").Text)
        CType(cartao.Controls("btnAcao"), Button).PerformClick()
    End Sub

    Private Shared Function PedidoSalvo(referencia As String) As PedidoDelivery
        Return New DeliveryContextDB().Delivery.BuscarByField("ReferenciaId", referencia).Single()
    End Function

    ''' <summary>The AiqFome integration on, its test environment at the stand-in.</summary>
    Private Shared Sub PrepararAiqFome(servidor As AiqFomeServer.ServidorAiqFome)
        AiqFome.Api.Controller.ServiceController.UrlHomologacao = servidor.Url
        MireriaConfig.AiqFome_Ativado = True
        MireriaConfig.AiqFome_AmbienteTeste = True
        MireriaConfig.AiqFome_UserName = "pizzaria@teste.example"
        MireriaConfig.AiqFome_Password = "senha123"
        MireriaConfig.AiqFome_StoreId = "101"
    End Sub

    Private Shared Sub PrepararUberEats()
        MireriaConfig.UberEats_Ativado = True
        MireriaConfig.UberEats_Homologacao = False
        MireriaConfig.UberEats_ClientId = "cliente-uber"
        MireriaConfig.UberEats_ClientSecret = "segredo-uber"
        MireriaConfig.UberEats_StoreId = "loja-1"
    End Sub

    ''' <summary>The UberEats client's hosts (API, login, Google's place lookup) on the stand-in.</summary>
    Private Shared Sub ApontarUberEats(servidor As UberEatsServer.ServidorUberEats)
        UberEats.Api.Controller.ServiceController.UBER_URL = servidor.Url
        UberEats.Api.Controller.ServiceController.LOGIN_URL = servidor.Url & "/oauth/v2/token"
        UberEats.Api.Controller.GooglePlaceAPI.BaseUrl = servidor.Url
        UberEats.Api.Controller.GooglePlaceAPI.ApiKey = "chave-google"
    End Sub

    Private Shared Sub PrepararQuadeRix(servidor As QuadeRixServer.ServidorQuadeRix)
        MireriaConfig.QuadeRix_Ativado = True
        MireriaConfig.QuadeRix_AmbienteTeste = True
        MireriaConfig.QuadeRix_IdEstabelecimento = "101"
        MireriaConfig.QuadeRix_UrlApi = servidor.Url
    End Sub

End Class
