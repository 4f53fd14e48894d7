using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Threading;
using IFood.API.Controllers;
using IFood.API.Enums;
using IFood.API.IFoodModels;
using IFood.API.IFoodModels.Order;
using IFood.API.Models;
using IFoodServer;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using StandInHttp;
using Xunit;

// ServiceController.URL_BASE is one setting for the process, so the tests run one at a time.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace IFood.API.Tests
{
    /// <summary>
    /// Each test gets its own iFood stand-in (stubs/IFoodServer, data from dados.json) on a free
    /// 127.0.0.1 port and points the client at it.
    /// </summary>
    public class ServiceControllerTests : IDisposable
    {
        private readonly ServidorIFood servidor;
        private readonly ConfigModel config;
        private readonly ServiceController controller;
        private readonly List<string> renovados = new List<string>();

        public ServiceControllerTests()
        {
            servidor = new ServidorIFood(Portas.Livre());
            servidor.Start();
            ServiceController.URL_BASE = servidor.Url;

            config = new ConfigModel
            {
                MerchantId = "loja-1",
                AutorizationCode = "CODIGO-LOJA-1",
                AutorizationCodeVerifier = "VERIFICADOR-LOJA-1",
            };
            controller = new ServiceController(config);
            controller.TokenRefreshedEvents += (s, data) => renovados.Add(data);
        }

        public void Dispose()
        {
            servidor.Dispose();
        }

        private void Entrar()
        {
            Assert.True(controller.GetToken().Sucess);
        }

        private List<OrderEventModel> Eventos()
        {
            ResultModel r = controller.GetNewOrdersEvents();
            Assert.True(r.Sucess, r.MessageException);
            return r.CodeHttp == "404" ? new List<OrderEventModel>() : JsonConvert.DeserializeObject<List<OrderEventModel>>(r.Data);
        }

        [Fact]
        public void UserCodeThenAuthorizationCodeGivesTokens()
        {
            config.AmbienteHomologacao = true;
            var comHomologacao = new ServiceController(config);
            comHomologacao.TokenRefreshedEvents += (s, data) => renovados.Add(data);

            ResultModel codigo = comHomologacao.GetUserCode();
            Assert.True(codigo.Sucess);
            JObject userCode = JObject.Parse(codigo.Data);
            // The merchant grants the code on the portal, which hands back the authorization code.
            string concedido = new WebClient().DownloadString((string)userCode["verificationUrlComplete"]);
            config.AutorizationCode = (string)JObject.Parse(concedido)["authorizationCode"];
            config.AutorizationCodeVerifier = (string)userCode["authorizationCodeVerifier"];

            ResultModel token = comHomologacao.GetToken();

            Assert.True(token.Sucess, token.MessageException);
            Assert.False(string.IsNullOrEmpty(config.Token));
            Assert.False(string.IsNullOrEmpty(config.RefreshToken));
            Assert.Equal(token.Data, Assert.Single(renovados));
        }

        [Fact]
        public void WrongAuthorizationCodeFailsAndKeepsConfig()
        {
            config.AutorizationCode = "OUTRO";

            ResultModel token = controller.GetToken();

            Assert.False(token.Sucess);
            Assert.Equal("401", token.CodeHttp);
            Assert.Contains("Invalid authorization code", token.MessageException);
            Assert.Null(config.Token);
            Assert.Empty(renovados);
        }

        [Fact]
        public void ExpiredTokenIsRefreshedAndTheCallResent()
        {
            Entrar();
            string antigo = config.Token, refreshAntigo = config.RefreshToken;
            servidor.ExpirarTokens();

            ResultModel r = controller.GetOrderDetails("pedido-1");

            Assert.True(r.Sucess, r.MessageException);
            Assert.Equal("pedido-1", JsonConvert.DeserializeObject<OrderModel>(r.Data).id);
            Assert.NotEqual(antigo, config.Token);
            Assert.NotEqual(refreshAntigo, config.RefreshToken);
            Assert.Equal(2, renovados.Count);
        }

        [Fact]
        public void FailedRefreshReturnsTheTokenError()
        {
            Entrar();
            servidor.ExpirarTokens();
            servidor.RevogarRefreshTokens();

            ResultModel r = controller.GetMerchants();

            Assert.False(r.Sucess);
            Assert.Equal("401", r.CodeHttp);
            Assert.Contains("Invalid refresh token", r.MessageException);
        }

        [Fact]
        public void PollsNewOrdersAndReadsTheirDetails()
        {
            Entrar();

            List<OrderEventModel> eventos = Eventos();

            Assert.Equal(new[] { "pedido-1", "pedido-2" }, eventos.Select(e => e.orderId));
            Assert.All(eventos, e => Assert.Equal(StatusOrderEvent.PLC, e.code));
            ResultModel r = controller.GetOrderDetails(eventos[0].orderId);
            Assert.True(r.Sucess);
            OrderModel pedido = JsonConvert.DeserializeObject<OrderModel>(r.Data);
            Assert.Equal(2, pedido.items.Count);
            Assert.Equal(24.00m, pedido.items[1].totalPrice);
            Assert.Equal(71.00m, pedido.total.orderAmount);
            Assert.Equal("Rua Augusta", pedido.delivery.deliveryAddress.Street);
            Assert.Equal("apto 12", pedido.delivery.deliveryAddress.complement);
            Assert.Equal(PaymentMethod.CASH, pedido.payments.methods[0].method);
        }

        [Fact]
        public void AcknowledgedEventsLeaveTheNextPollEmpty()
        {
            Entrar();
            List<OrderEventModel> eventos = Eventos();

            ResultModel ack = controller.SetOrdersEventsReceived(eventos.Select(e => e.id).ToArray());

            Assert.True(ack.Sucess, ack.MessageException);
            ResultModel vazio = controller.GetNewOrdersEvents();
            Assert.True(vazio.Sucess);
            Assert.Equal("404", vazio.CodeHttp);
        }

        [Fact]
        public void StatusChangeIsReadBackAsTheOrdersEvent()
        {
            Entrar();
            controller.SetOrdersEventsReceived(Eventos().Select(e => e.id).ToArray());

            Assert.True(controller.SetOrderStatus("pedido-1", StatusOrderEdit.CONFIRM).Sucess);
            Assert.True(controller.SetOrderStatus("pedido-1", StatusOrderEdit.DISPATCH).Sucess);

            Assert.Equal(new[] { StatusOrderEvent.CFM, StatusOrderEvent.DSP }, Eventos().Select(e => e.code).ToArray());
            ResultModel desconhecido = controller.SetOrderStatus("nenhum", StatusOrderEdit.CONFIRM);
            Assert.False(desconhecido.Sucess);
            Assert.Equal("404", desconhecido.CodeHttp);
            Assert.Equal("Order not found", desconhecido.MessageException);
        }

        [Fact]
        public void CancellationTakesAReasonOfTheOrder()
        {
            Entrar();
            controller.SetOrdersEventsReceived(Eventos().Select(e => e.id).ToArray());
            ResultModel motivos = controller.GetCancellationReasonsByOrder("pedido-2");
            Assert.True(motivos.Sucess);
            Assert.Contains(JsonConvert.DeserializeObject<List<OrderCancellationRequestType>>(motivos.Data), m => m.cancelCodeId == 503);

            ResultModel invalido = controller.SetOrderCancellation("pedido-2", StatusOrderCancellation.REQUEST_CANCELATION, CancellationRequestedCode.C502);
            ResultModel ok = controller.SetOrderCancellation("pedido-2", StatusOrderCancellation.REQUEST_CANCELATION, CancellationRequestedCode.C801, "cliente desistiu");

            Assert.False(invalido.Sucess);
            Assert.Equal("400", invalido.CodeHttp);
            Assert.True(ok.Sucess, ok.MessageException);
            OrderEventModel evento = Assert.Single(Eventos());
            Assert.Equal(StatusOrderEvent.CAR, evento.code);
            Assert.Equal("pedido-2", evento.orderId);
        }

        [Fact]
        public void MerchantDetailsAndStatusAsTheStoreScreenReadsThem()
        {
            Entrar();

            var loja = JsonConvert.DeserializeObject<List<IFood.API.IFoodModels.MerchantModel>>(controller.GetMerchants().Data).Single();
            MerchantAdressModel detalhes = JsonConvert.DeserializeObject<MerchantAdressModel>(controller.GetMerchantsDetails().Data);
            MerchantStatusModel status = JsonConvert.DeserializeObject<List<MerchantStatusModel>>(controller.GetMerchantStatus().Data).First();

            Assert.Equal("Pizzaria Central Ltda", loja.CorporateName);
            Assert.Equal("Rua Direita", detalhes.Address.Street);
            MerchantStatusValidationModel conectado = status.validations.First(v => v.code == "is.connected.config");
            Assert.Equal("Conectado", conectado.message.title);
            Assert.Equal("Loja recebendo pedidos", conectado.message.subtitle);
            Assert.Equal("true", status.available);

            ResultModel fechar = controller.SetMerchantStatus(StatusDisponibilidade.UNAVAILABLE, "sem entregador");

            Assert.True(fechar.Sucess, fechar.MessageException);
            Assert.Equal("false", JsonConvert.DeserializeObject<List<MerchantStatusModel>>(controller.GetMerchantStatus().Data).First().available);
        }

        [Fact]
        public void OpeningHoursAreReplaced()
        {
            Entrar();
            string turnos = "[{\"id\":\"2f0c1c4e-5d7a-4e1b-9a6b-0c3d2e1f4a55\",\"dayOfWeek\":\"FRIDAY\",\"start\":\"11:00:00\",\"duration\":240}]";

            ResultModel r = controller.SetMerchantOpeningHours(turnos);

            Assert.True(r.Sucess, r.MessageException);
            OpeningHoursModel horarios = JsonConvert.DeserializeObject<OpeningHoursModel>(controller.GetMerchantOpeningHours().Data);
            ShiftModel turno = Assert.Single(horarios.Shifts);
            Assert.Equal("FRIDAY", turno.DayOfWeek);
            Assert.Equal(240, turno.Duration);

            ResultModel malformado = controller.SetMerchantOpeningHours("[{\"id\":\"não é guid\"}]");
            Assert.False(malformado.Sucess);
            Assert.Equal("0", malformado.CodeHttp);
        }

        [Fact]
        public void InterruptionsAreAddedAndDeleted()
        {
            Entrar();

            ResultModel nova = controller.SetMerchantInterruptions("{\"description\":\"Falta de gás\",\"start\":\"2030-04-01T10:00:00\",\"end\":\"2030-04-01T12:00:00\"}");

            Assert.True(nova.Sucess, nova.MessageException);
            List<MerchantInterruptionModel> pausas = JsonConvert.DeserializeObject<List<MerchantInterruptionModel>>(controller.GetMerchantInterruptions().Data);
            Assert.Equal(2, pausas.Count);
            Assert.True(controller.DeleteMerchantInterruption(pausas[0].Id).Sucess);
            Assert.Equal("Falta de gás", JsonConvert.DeserializeObject<List<MerchantInterruptionModel>>(controller.GetMerchantInterruptions().Data).Single().Description);
            Assert.Equal("404", controller.DeleteMerchantInterruption(pausas[0].Id).CodeHttp);
        }

        [Fact]
        public void CatalogueCategoriesAndTheirProducts()
        {
            Entrar();

            CatalogModel catalogo = JsonConvert.DeserializeObject<List<CatalogModel>>(controller.GetCatalogs().Data).Single();
            List<CategoryModel> categorias = JsonConvert.DeserializeObject<List<CategoryModel>>(controller.GetCategories(catalogo.catalogId).Data);
            CategoryModel bebidas = JsonConvert.DeserializeObject<CategoryModel>(controller.GetProductsByCategory(categorias[1].id).Data);
            List<ProductPizzaModel> pizzas = JsonConvert.DeserializeObject<List<ProductPizzaModel>>(controller.GetPizzas().Data);

            Assert.Equal(new[] { "Pizzas", "Bebidas" }, categorias.Select(c => c.name));
            Assert.Equal("Refrigerante 2L", bebidas.items.Single().name);
            Assert.Equal(8, pizzas.Single().sizes.Single().slices);
        }

        [Fact]
        public void ProductStatusTogglesAndPriceChanges()
        {
            Entrar();

            ResultModel v1 = controller.SetProductStatus(StatusDisponibilidade.UNAVAILABLE, "prod-1");
            ResultModel preco = controller.SetProductPrice("102", "44.50");
            List<ProductModel> produtos = controller.GetProducts();

            Assert.True(v1.Sucess, v1.MessageException);
            Assert.True(preco.Sucess, preco.MessageException);
            Assert.Equal(3, produtos.Count);
            Assert.Equal(StatusDisponibilidade.UNAVAILABLE, produtos.Single(p => p.id == "prod-1").status);
            Assert.Equal(44.50m, produtos.Single(p => p.externalCode == "102").price.value);

            ResultModel v2 = controller.SetProductStatusV2(StatusDisponibilidade.AVAILABLE, "prod-1");

            Assert.True(v2.Sucess, v2.MessageException);
            Assert.Equal(StatusDisponibilidade.AVAILABLE, controller.GetProducts().Single(p => p.id == "prod-1").status);
            Assert.Equal("404", controller.SetProductStatus(StatusDisponibilidade.AVAILABLE, "nenhum").CodeHttp);
        }

        [Fact]
        public void AutoPollingRaisesEachResult()
        {
            Entrar();
            var recebido = new ManualResetEventSlim();
            ResultModel resultado = null;
            controller.AutoGetNewOrdersEvents += r => { resultado = r; recebido.Set(); };

            controller.StartAutoGetNewOrdersEvents();
            try
            {
                Assert.True(recebido.Wait(TimeSpan.FromSeconds(10)));
            }
            finally
            {
                controller.StopAutoGetNewOrdersEvents();
            }

            Assert.True(resultado.Sucess);
            Assert.Equal(2, JArray.Parse(resultado.Data).Count);
        }

        [Fact]
        public void UnreachableServerIsReportedAsFailure()
        {
            config.Token = "qualquer";
            using var fechada = new PortaFechada();
            ServiceController.URL_BASE = fechada.Url + "/";

            ResultModel r = controller.GetOrderDetails("pedido-1");

            Assert.False(r.Sucess);
            Assert.Equal("0", r.CodeHttp);
            Assert.False(string.IsNullOrEmpty(r.MessageException));
        }
    }
}
