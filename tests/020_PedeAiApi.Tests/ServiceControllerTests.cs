using System;
using System.Linq;
using System.Net;
using System.Threading;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using PedeAi.Api.Controller;
using PedeAi.Api.Enums;
using PedeAi.Api.Models;
using PedeAi.Api.Models.PedeAiModels.Events;
using PedeAi.Api.Models.PedeAiModels.Menu;
using PedeAi.Api.Models.PedeAiModels.Merchants;
using PedeAi.Api.Models.PedeAiModels.Orders;
using PedeAiServer;
using StandInHttp;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace PedeAi.Api.Tests
{
    public class ServiceControllerTests : IDisposable
    {
        private readonly ServidorPedeAi servidor;
        private readonly ServiceController api;

        public ServiceControllerTests()
        {
            servidor = new ServidorPedeAi(Portas.Livre());
            servidor.Start();
            ServiceController.UrlHomologacao = servidor.Url;
            ServiceController.UrlProducao = servidor.Url;
            api = Controller("1001");
        }

        public void Dispose() => servidor.Dispose();

        private static ServiceController Controller(string merchantId, bool homologacao = true)
            => new ServiceController(new ConfigModel { MerchantId = merchantId, AmbienteHomologacao = homologacao });

        private static T Ler<T>(ResultModel r)
        {
            Assert.True(r.Success, r.CodeHttp + " " + r.MessageException);
            return JsonConvert.DeserializeObject<T>(r.Data);
        }

        private OrderModel Pedido(string id) => Ler<OrderRootModel>(api.GetOrderDetails(id)).order;

        [Fact]
        public void EventosTrazemPedidosNovosEODetalheDeCadaUm()
        {
            var eventos = Ler<NewOrderModel>(Controller(" 1001 ").GetNewOrders()).events;

            Assert.Equal(new[] { "5001", "5002" }, eventos.Select(e => e.order_id));
            Assert.All(eventos, e => Assert.Equal("pending", e.order_status));
            var pedido = Pedido(eventos[0].order_id);
            Assert.Equal(5001, pedido.id);
            Assert.Equal("Rua das Flores, 200", pedido.order_address.street);
            Assert.Equal("Catupiry", pedido.items[0].addon_categories[0].addons[0][0].name);
            Assert.Equal("GET /api/v1/events?merchant_id=1001", servidor.Requisicoes[0]);
        }

        [Fact]
        public void RecusarPedidoEnviaMotivoEStatusVoltaNaLeitura()
        {
            var r = api.SetOrderStatus("5002", StatusStartPedido.REFUSE, "Sem entregador");

            Assert.True(r.Success);
            Assert.Equal(HttpStatusCode.NoContent, r.CodeHttp);
            Assert.Equal("refused", Pedido("5002").status);
            Assert.Contains("\"refuse_reason\":\"Sem entregador\"", api.GetOrderDetails("5002").Data);
            var ultimo = Ler<NewOrderModel>(api.GetNewOrders()).events.Last();
            Assert.Equal("5002", ultimo.order_id);
            Assert.Equal("refused", ultimo.order_status);
        }

        [Fact]
        public void AvancarPedidoSegueOsStatusEPedeEntregador()
        {
            Assert.True(api.SetOrderStatus("5001", StatusStartPedido.UPDATE).Success);
            Assert.Equal("accepted", Pedido("5001").status);

            var r = api.SetOrderStatus("5001", StatusStartPedido.UPDATE, driverCall: true);

            Assert.True(r.Success, r.MessageException);
            var pedido = JObject.Parse(api.GetOrderDetails("5001").Data)["order"];
            Assert.Equal("dispatched", (string)pedido["status"]);
            Assert.True((bool?)pedido["drive_call"]);
        }

        [Fact]
        public void RespostaDeErroJuntaCodigoEMensagem()
        {
            Assert.True(api.SetOrderStatus("5001", StatusStartPedido.UPDATE).Success);

            var r = api.SetOrderStatus("5001", StatusStartPedido.REFUSE, "Tarde demais");

            Assert.False(r.Success);
            Assert.Equal((HttpStatusCode)422, r.CodeHttp);
            Assert.Equal("invalid_status" + Environment.NewLine + "Order 5001 is accepted and can no longer be refused", r.MessageException);
            Assert.Equal("accepted", Pedido("5001").status);

            var naoExiste = api.GetOrderDetails("9999");
            Assert.False(naoExiste.Success);
            Assert.Equal(HttpStatusCode.NotFound, naoExiste.CodeHttp);
            Assert.Equal("not_found" + Environment.NewLine + "Order 9999 not found", naoExiste.MessageException);
        }

        [Fact]
        public void FecharEAbrirLojaAparecemNoMercado()
        {
            Assert.True(api.SetStoreStatus(true).Success);
            Assert.Equal("true", Ler<MerchantRootModel>(api.GetMerchant()).merchant.temporarily_closed);

            Assert.True(api.SetStoreStatus(false).Success);
            Assert.Equal("false", Ler<MerchantRootModel>(api.GetMerchant()).merchant.temporarily_closed);
        }

        [Fact]
        public void MercadosDoTokenDependemDoAmbiente()
        {
            var sandbox = Ler<JObject>(api.GetMerchants())["merchants"];
            var producao = Ler<JObject>(Controller("1001", homologacao: false).GetMerchants())["merchants"];

            Assert.Equal(new[] { "1001", "1002" }, sandbox.Select(m => (string)m["id"]));
            Assert.Equal(new[] { "1001" }, producao.Select(m => (string)m["id"]));
        }

        [Fact]
        public void DisponibilidadeDoItemVoltaNoCardapio()
        {
            Assert.True(api.SetProductStatus(StatusDisponibilidade.UNAVAILABLE, "REF-LAT").Success);
            var item = Ler<ItemRootModel>(api.GetMenus()).items.Single(i => i.pdv_external_id == "REF-LAT");
            Assert.False(item.available);
            Assert.True(item.not_available);
            Assert.Equal("PUT /api/v1/merchants/1001/items/REF-LAT/availability/unavailable", servidor.Requisicoes[0]);

            Assert.True(api.SetProductStatus(StatusDisponibilidade.AVAILABLE, "REF-LAT").Success);
            Assert.True(Ler<ItemDetailRootModel>(api.GetProductDetail("REF-LAT")).item.available);
        }

        [Fact]
        public void PrecoNovoVoltaNoDetalheDoItem()
        {
            var r = api.SetProductPrice("PIZ-CAL", 42.5m);

            Assert.True(r.Success, r.MessageException);
            var precos = Ler<ItemDetailRootModel>(api.GetProductDetail("PIZ-CAL")).item.prices;
            Assert.Equal(new[] { 42.5, 49.9 }, precos.Select(p => p.price));
        }

        [Fact]
        public void CardapioEDetalheDoItem()
        {
            var itens = Ler<ItemRootModel>(api.GetMenus()).items;
            Assert.Equal(new[] { "PIZ-CAL", "REF-LAT" }, itens.Select(i => i.pdv_external_id));

            var detalhe = Ler<ItemDetailRootModel>(api.GetProductDetail(itens[0].pdv_external_id)).item;

            Assert.Equal("Pizza Calabresa", detalhe.name);
            Assert.Equal(2, detalhe.prices.Count);
            Assert.Equal(new double?[] { 1, null }, detalhe.sub_categories[0].sub_items.Select(s => s.max_amount));
        }

        [Fact]
        public void TokenRecusadoNaoRepeteAChamada()
        {
            servidor.RevogarToken("YOUR_SANDBOX_ACCESS_TOKEN");

            var r = api.GetNewOrders();

            Assert.False(r.Success);
            Assert.Single(servidor.Requisicoes);
        }

        [Fact]
        public void ServidorForaDoArDaErroSemExcecao()
        {
            using var fechada = new PortaFechada();
            ServiceController.UrlHomologacao = fechada.Url;

            var r = Controller("1001").GetMerchant();

            Assert.False(r.Success);
            Assert.Equal("Internal API error", r.MessageHttp);
            Assert.False(string.IsNullOrEmpty(r.MessageException));
        }

        [Fact]
        public void ConsultaAutomaticaAvisaNovosPedidosUmaVez()
        {
            var recebido = new ManualResetEventSlim();
            ResultModel resultado = null;
            api.AutoGetNewOrders += r => { resultado = r; recebido.Set(); };

            api.StartAutoGetNewOrders();
            api.StartAutoGetNewOrders();
            try
            {
                Assert.True(recebido.Wait(TimeSpan.FromSeconds(10)));
                Assert.True(api.BusyAutoGetNewOrders);
                Thread.Sleep(300);
            }
            finally
            {
                api.StopAutoGetNewOrders();
            }

            Assert.Equal(2, Ler<NewOrderModel>(resultado).events.Count);
            Assert.Single(servidor.Requisicoes);
            Assert.False(api.BusyAutoGetNewOrders);
        }
    }
}
