using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Threading;
using AiqFome.Api.Controller;
using AiqFome.Api.Enums;
using AiqFome.Api.Models;
using AiqFome.Api.Models.AiqFomeModels.MenuCategory;
using AiqFome.Api.Models.AiqFomeModels.OrderManagement;
using AiqFomeServer;
using Newtonsoft.Json;
using StandInHttp;
using Xunit;
using MenuItem = AiqFome.Api.Models.AiqFomeModels.ItemManagement.Item;
using StoreInfo = AiqFome.Api.Models.AiqFomeModels.StoreManagement.Store;

namespace AiqFome.Api.Tests
{
    // ServiceController against the AiqFome stand-in (stubs/AiqFomeServer, aiqfome.json: store 101,
    // open orders 5001 and 5002, cancelled order 5003, two menu categories), a fresh one per test.
    public class ServiceControllerTests : IDisposable
    {
        private readonly ServidorAiqFome servidor;

        public ServiceControllerTests()
        {
            servidor = new ServidorAiqFome(Portas.Livre());
            servidor.Start();
            ServiceController.UrlHomologacao = servidor.Url;
            ServiceController.UrlProducao = servidor.Url;
        }

        public void Dispose() => servidor.Dispose();

        private static ServiceController NovoController(string senha = "senha123")
        {
            return new ServiceController(new ConfigModel
            {
                AmbienteHomologacao = true,
                UserName = "pizzaria@teste.example",
                Password = senha,
                StoreId = "101"
            });
        }

        private static T Dados<T>(ResultModel result)
        {
            Assert.True(result.Success, result.MessageException);
            return JsonConvert.DeserializeObject<ResultDataModel<T>>(result.Data).data;
        }

        [Fact]
        public void GetNewOrders_LogsInOnTheFirst401AndResends_GetOrderDetailsReadsOne()
        {
            var controller = NovoController();

            var pedidos = Dados<List<OrderSimple>>(controller.GetNewOrders());

            Assert.Equal(new[] { 5001, 5002 }, pedidos.Select(p => p.order_id));
            Assert.Equal(new[] { "GET /alfredo/orders", "POST /alfredo/auth/token", "GET /alfredo/orders" }, servidor.Requisicoes);

            var pedido = Dados<Order>(controller.GetOrderDetails(pedidos[0].order_id.ToString()));
            Assert.Equal("5001", pedido.id);
            Assert.Equal(OrderStatus.UNREAD, pedido.GetStatus());
            Assert.Equal(OrderDeliveryType.DELIVERY, pedido.GetDeliveryType());
            Assert.Equal(2, pedido.items.Count);
            Assert.Equal("Catupiry", pedido.items[0].order_mandatory_items.Single().name);
            Assert.Equal("Rua das Flores", pedido.user.address.street_name);
            Assert.Equal(92.90m, pedido.payment_method.total);
        }

        [Fact]
        public void SetOrderAcceptAndSetOrderReady_AreReadBackAsTheStatus_AndEmptyTheOpenList()
        {
            var controller = NovoController();
            Assert.True(controller.GetToken().Success);

            Assert.True(controller.SetOrderAccept("5002").Success);
            var pedido = Dados<Order>(controller.GetOrderDetails("5002"));
            Assert.Equal(OrderStatus.READ, pedido.GetStatus());
            Assert.Equal(OrderDeliveryType.PICKUP, pedido.GetDeliveryType());
            Assert.NotNull(pedido.timeline.read_at);

            Assert.True(controller.SetOrderReady("5002").Success);
            Assert.Equal(OrderStatus.READY, Dados<Order>(controller.GetOrderDetails("5002")).GetStatus());
            Assert.Equal(new[] { 5001 }, Dados<List<OrderSimple>>(controller.GetNewOrders()).Select(p => p.order_id));

            Assert.True(controller.SetOrderReady("5001").Success);
            Assert.Empty(Dados<List<OrderSimple>>(controller.GetNewOrders()));
        }

        [Fact]
        public void GetOrdersCancelled_ListsTheCancelledOrder_WhoseDetailsSayCanceled()
        {
            var controller = NovoController();
            Assert.True(controller.GetToken().Success);

            var cancelado = Assert.Single(Dados<List<Canceled>>(controller.GetOrdersCancelled()));
            Assert.Equal(5003, cancelado.order_id);
            Assert.Equal("Cliente desistiu", cancelado.reason);

            // Read and cancelled: the cancellation wins.
            Assert.Equal(OrderStatus.CANCELED, Dados<Order>(controller.GetOrderDetails("5003")).GetStatus());
        }

        [Fact]
        public void SetStoreStatus_IsReadBackByGetStores()
        {
            var controller = NovoController();
            Assert.True(controller.GetToken().Success);
            Assert.Equal("closed", Dados<List<StoreInfo>>(controller.GetStores()).Single().status);

            Assert.True(controller.SetStoreStatus(StatusStore.OPEN).Success);
            Assert.Equal("open", Dados<List<StoreInfo>>(controller.GetStores()).Single().status);

            Assert.True(controller.SetStoreStatus(StatusStore.STAND_BY).Success);
            var loja = Dados<List<StoreInfo>>(controller.GetStores()).Single();
            Assert.Equal(101, loja.id);
            Assert.Equal("stand-by", loja.status);
            Assert.Contains("POST /alfredo/store/stand-by", servidor.Requisicoes);
        }

        [Fact]
        public void GetMenuCategories_AndTheItemsOfEachCategory()
        {
            var controller = NovoController();
            Assert.True(controller.GetToken().Success);

            var categorias = Dados<List<Category>>(controller.GetMenuCategories());
            Assert.Equal(new[] { "Pizzas", "Bebidas" }, categorias.Select(c => c.name));

            var pizzas = Dados<List<MenuItem>>(controller.GetMenuItemsByCategories(categorias[0].id.ToString()));
            Assert.Equal(new[] { "PZ01", "PZ02" }, pizzas.Select(i => i.sku));
            Assert.Equal("mais pedida", pizzas[0].tags.Single().name);

            var bebida = Assert.Single(Dados<List<MenuItem>>(controller.GetItemsByCategory(categorias[1].id.ToString())));
            Assert.True(bebida.is_block);
            Assert.Contains("GET /alfredo/menu/101/categories/2/items", servidor.Requisicoes);
        }

        [Fact]
        public void SetItemToggleStatus_BlocksTheItem_AndSetProductStatusUnblocksIt()
        {
            var controller = NovoController();
            Assert.True(controller.GetToken().Success);
            const string uuid = "7c1e2a0b-pz-calabresa";
            Func<MenuItem> ler = () => Dados<List<MenuItem>>(controller.GetMenuItemsByCategories("1")).Single(i => i.uuid == uuid);

            Assert.True(controller.SetItemToggleStatus(uuid).Success);
            Assert.True(ler().is_block);

            Assert.True(controller.SetProductStatus(uuid).Success);
            Assert.False(ler().is_block);
        }

        [Theory]
        [InlineData(false)]
        [InlineData(true)]
        public void ExpiredToken_IsRenewedAndTheCallResent_WithAFullLoginWhenTheRefreshIsRefused(bool refreshRecusado)
        {
            var controller = NovoController();
            Assert.True(controller.GetToken().Success);
            servidor.ExpirarTokens();
            if (refreshRecusado)
                servidor.RevogarRefreshTokens();
            servidor.Requisicoes.Clear();

            Assert.Single(Dados<List<StoreInfo>>(controller.GetStores()));

            var esperado = new List<string> { "GET /alfredo/store", "POST /alfredo/auth/token/refresh" };
            if (refreshRecusado)
                esperado.Add("POST /alfredo/auth/token");
            esperado.Add("GET /alfredo/store");
            Assert.Equal(esperado, servidor.Requisicoes);
        }

        /// <summary>The stand-in, but every token it gave is expired again when the next request comes in.</summary>
        private class ServidorTokenSempreVencido : ServidorAiqFome
        {
            public ServidorTokenSempreVencido(int porta) : base(porta) { }

            protected override void Responder(HttpListenerContext ctx)
            {
                ExpirarTokens();
                base.Responder(ctx);
            }
        }

        [Fact]
        public void TokenStillInactiveAfterTheRenewal_IsReturnedAsTheFailure()
        {
            using var vencido = new ServidorTokenSempreVencido(Portas.Livre());
            vencido.Start();
            ServiceController.UrlHomologacao = vencido.Url;
            var controller = NovoController();

            var chamada = System.Threading.Tasks.Task.Run(() => controller.GetStores());

            Assert.True(chamada.Wait(TimeSpan.FromSeconds(20)), "GetStores não terminou");
            Assert.False(chamada.Result.Success);
            Assert.Equal(HttpStatusCode.Unauthorized, chamada.Result.CodeHttp);
            Assert.Equal(new[] { "GET /alfredo/store", "POST /alfredo/auth/token", "GET /alfredo/store" }, vencido.Requisicoes);
        }

        [Fact]
        public void WrongPassword_ReturnsTheLoginErrorInsteadOfTheCall()
        {
            var controller = NovoController("errada");

            var result = controller.GetNewOrders();

            Assert.False(result.Success);
            Assert.Equal(HttpStatusCode.Unauthorized, result.CodeHttp);
            Assert.Equal("invalid_credentials" + Environment.NewLine + "Usuário ou senha inválidos", result.MessageException);
            Assert.Equal(new[] { "GET /alfredo/orders", "POST /alfredo/auth/token" }, servidor.Requisicoes);
        }

        [Fact]
        public void NonOkAnswer_IsAFailureCarryingTheServerMessageAndBody()
        {
            var controller = NovoController();
            Assert.True(controller.GetToken().Success);

            var result = controller.GetOrderDetails("999");

            Assert.False(result.Success);
            Assert.Equal(HttpStatusCode.NotFound, result.CodeHttp);
            Assert.Equal("not_found" + Environment.NewLine + "Pedido 999 não encontrado", result.MessageException);
            Assert.Contains("Pedido 999", result.Data);
        }

        [Fact]
        public void UnreachableServer_IsAFailureWithTheConnectionError()
        {
            using var fechada = new PortaFechada();
            ServiceController.UrlHomologacao = fechada.Url + "/alfredo/";
            var controller = NovoController();

            var result = controller.GetStores();

            Assert.False(result.Success);
            Assert.Equal("Internal API error", result.MessageHttp);
            Assert.False(string.IsNullOrEmpty(result.MessageException));
        }

        [Fact]
        public void AutoPolling_RaisesTheNewAndCancelledOrdersEventsAtOnce_AndStops()
        {
            var controller = NovoController();
            Assert.True(controller.GetToken().Success);
            ResultModel novos = null, cancelados = null;
            var chegouNovos = new ManualResetEventSlim();
            var chegouCancelados = new ManualResetEventSlim();
            controller.AutoGetNewOrders += r => { novos = r; chegouNovos.Set(); };
            controller.AutoGetCancelledOrders += r => { cancelados = r; chegouCancelados.Set(); };

            controller.StartAutoGetNewOrders();
            controller.StartAutoGetCanceledOrders();
            Assert.True(controller.BusyAutoGetNewOrders && controller.BusyAutoGetCancelledOrders);
            Assert.True(chegouNovos.Wait(TimeSpan.FromSeconds(15)) && chegouCancelados.Wait(TimeSpan.FromSeconds(15)));
            controller.StopAutoGetNewOrders();
            controller.StopAutoGetCancelledOrders();

            Assert.False(controller.BusyAutoGetNewOrders || controller.BusyAutoGetCancelledOrders);
            Assert.Equal(2, Dados<List<OrderSimple>>(novos).Count);
            Assert.Equal(5003, Dados<List<Canceled>>(cancelados).Single().order_id);
        }
    }
}
