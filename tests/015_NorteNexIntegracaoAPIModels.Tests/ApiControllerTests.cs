using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using Newtonsoft.Json.Linq;
using NorteNex.Integracao.API.Controllers;
using NorteNex.Integracao.API.Models;
using NorteNex.Integracao.API.Models.Enums;
using NorteNexServer;
using StandInHttp;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace NorteNex.Integracao.API.Tests
{
    public class ApiControllerTests : IDisposable
    {
        private readonly ServidorNorteNex servidor;
        private readonly PortaFechada producao = new PortaFechada();

        public ApiControllerTests()
        {
            servidor = NovoServidor();
            ApiController.BaseUrlHomo = servidor.Url;
            ApiController.BaseUrlProd = producao.Url;
            // ApiService keeps token and merchant id in static fields for the whole process:
            // each test starts signed out, as the program does.
            var servico = typeof(ApiController).Assembly.GetType("NorteNex.Integracao.API.Services.ApiService");
            foreach (var campo in new[] { "Token", "MerchantId" })
                servico.GetField(campo, BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, "");
        }

        public void Dispose()
        {
            servidor.Dispose();
            producao.Dispose();
        }

        private static ServidorNorteNex NovoServidor()
        {
            var s = new ServidorNorteNex(Portas.Livre());
            s.Start();
            return s;
        }

        private static ApiController Controller(string usuario = "pizzaria@nortenex.test", string senha = "senha-1001", Models.Enums.Environment ambiente = Models.Enums.Environment.Homologation)
            => new ApiController(new ApiConfig { Username = usuario, Password = senha, Environment = ambiente, TlsProtocol = TlsProtocol.Tls12 });

        private static T Ler<T>(ApiReturn<T> r)
        {
            Assert.True(r.Sucess, r.Message);
            return r.Data;
        }

        [Fact]
        public void EventosTrazemPedidosNovosEODetalheDeCadaUm()
        {
            var api = Controller();

            var eventos = Ler(api.GetOrdersEvents<JArray>());

            Assert.Equal(new[] { "POST /auth/token", "GET /auth/user", "GET /orders/events/polling" }, servidor.Requisicoes);
            Assert.Equal(new[] { "ord-5001", "ord-5002" }, eventos.Select(e => (string)e["orderId"]));
            Assert.All(eventos, e => Assert.Equal("PLACED", (string)e["code"]));
            var pedido = Ler(api.GetOrder<Order>("ord-5001"));
            Assert.Equal("Maria Souza", pedido.Customer.Name);
            Assert.Equal("Rua das Flores", pedido.Delivery.Address.Street);
            Assert.Equal(new[] { "Pizza Calabresa Grande", "Refrigerante lata 350 ml" }, pedido.Items.Select(i => i.Name));
            Assert.Equal(64.90m, pedido.Total);
            Assert.Equal(100m, pedido.Payments.Single().ChangeFor);
            Assert.Equal(new DateTime(2026, 12, 14, 19, 30, 0), pedido.CreatedAt.DateTime);
        }

        [Fact]
        public void EventoConfirmadoSaiDaLeituraSeguinte()
        {
            var api = Controller();
            string id = (string)Ler(api.GetOrdersEvents<JArray>())[0]["id"];

            var r = api.SetOrderEventReceived<object>(id);

            Assert.True(r.Sucess, r.Message);
            Assert.Equal("204", r.Code);
            Assert.DoesNotContain(Ler(api.GetOrdersEvents<JArray>()), e => (string)e["id"] == id);
            var denovo = api.SetOrderEventReceived<object>(id);
            Assert.False(denovo.Sucess);
            Assert.Equal("404", denovo.Code);
            Assert.EndsWith("\n -event " + id + " not found", denovo.Message);
        }

        [Fact]
        public void AceitarPedidoEStatusVoltaNaLeitura()
        {
            var api = Controller();

            var r = api.SetOrderStatus<object>("ord-5001", OrderStatus.CONFIRMED);

            Assert.True(r.Sucess, r.Message);
            Assert.Equal("PATCH /orders/ord-5001/status/CONFIRMED", servidor.Requisicoes.Last());
            var pedido = Ler(api.GetOrder<Order>("ord-5001"));
            Assert.Equal("CONFIRMED", pedido.Status);
            Assert.NotNull(pedido.ConfirmedAt);
            Assert.Contains(Ler(api.GetOrdersEvents<JArray>()), e => (string)e["orderId"] == "ord-5001" && (string)e["code"] == "CONFIRMED");
        }

        [Fact]
        public void CancelarPedidoEnviaOrigemEMotivo()
        {
            var api = Controller();

            var r = api.SetOrderStatus<object>("ord-5002", OrderStatus.CANCELED, "Cliente desistiu");

            Assert.True(r.Sucess, r.Message);
            Assert.Equal("PATCH /orders/ord-5002/status/CANCELED?cancellationOrigin=MERCHANT&cancellationReason=Cliente%20desistiu", servidor.Requisicoes.Last());
            var pedido = Ler(api.GetOrder<Order>("ord-5002"));
            Assert.Equal("CANCELED", pedido.Status);
            Assert.Equal("MERCHANT", pedido.Cancellation.Origin);
            Assert.Equal("Cliente desistiu", pedido.Cancellation.Reason);
        }

        [Fact]
        public void StatusRecusadoTrazCodigoEErroDoServidor()
        {
            var api = Controller();
            Ler(api.SetOrderStatus<object>("ord-5001", OrderStatus.READY));

            var r = api.SetOrderStatus<object>("ord-5001", OrderStatus.CONFIRMED);

            Assert.False(r.Sucess);
            Assert.Equal("422", r.Code);
            Assert.StartsWith("422 - ", r.Message);
            Assert.EndsWith("\n -order is READY and can not go to CONFIRMED", r.Message);
            Assert.Equal("READY", Ler(api.GetOrder<Order>("ord-5001")).Status);
        }

        [Fact]
        public void StatusDaLojaLidoEAlterado()
        {
            var api = Controller();

            Assert.Equal(Availability.AVAILABLE, Ler(api.GetMerchantStatus<Availability>()));
            Assert.Equal("GET /merchants/mer-1001/status", servidor.Requisicoes.Last());
            Assert.True(api.SetMerchantStatus<object>(Availability.UNAVAILABLE).Sucess);
            Assert.Equal("PATCH /merchants/mer-1001/status/UNAVAILABLE", servidor.Requisicoes.Last());
            Assert.Equal(Availability.UNAVAILABLE, Ler(api.GetMerchantStatus<Availability>()));
        }

        [Fact]
        public void CategoriasComESemProdutosEDisponibilidade()
        {
            var api = Controller();

            var categorias = Ler(api.GetCategories<List<Category>>());
            Assert.Equal(new[] { "Pizzas", "Bebidas" }, categorias.Select(c => c.Name));
            Assert.All(categorias, c => Assert.Null(c.Products));
            var comProdutos = Ler(api.GetCategories<List<Category>>(true));
            Assert.Equal("GET /categories?includeProducts=true", servidor.Requisicoes.Last());
            Assert.Equal("Pizza Calabresa", comProdutos[0].Products.Single().Name);

            Assert.True(api.SetCategoryAvailability<object>("cat-2", Availability.UNAVAILABLE).Sucess);
            Assert.Equal("UNAVAILABLE", Ler(api.GetCategories<List<Category>>()).Single(c => c.Id == "cat-2").Availability);
        }

        [Fact]
        public void ProdutosVariacoesEDisponibilidade()
        {
            var api = Controller();

            Assert.Equal(new[] { "prd-1", "prd-2" }, Ler(api.GetProducts<List<Product>>()).Select(p => p.Id));
            Assert.Equal(39.90m, Ler(api.GetProduct<Product>("prd-1")).Price);
            Assert.Equal(new[] { 39.90m, 49.90m }, Ler(api.GetProductVariations<List<Product>>("prd-1")).Select(p => p.Price));

            Assert.True(api.SetProductAvailability<object>("prd-2", Availability.UNAVAILABLE).Sucess);
            Assert.Equal("PATCH /products/prd-2/availability/UNAVAILABLE", servidor.Requisicoes.Last());
            Assert.Equal("UNAVAILABLE", Ler(api.GetProduct<Product>("prd-2")).Availability);
        }

        [Fact]
        public void TokenExpiradoERenovadoEAChamadaReenviada()
        {
            var api = Controller();
            Ler(api.GetOrder<Order>("ord-5002"));
            servidor.ExpirarTokens();
            int antes = servidor.Requisicoes.Count;

            var r = api.GetOrder<Order>("ord-5002");

            Assert.Equal("João Lima", Ler(r).Customer.Name);
            Assert.Equal(new[] { "GET /orders/ord-5002", "POST /auth/token", "GET /auth/user", "GET /orders/ord-5002" }, servidor.Requisicoes.Skip(antes));
        }

        [Fact]
        public void TokenInvalidoNaoERenovado()
        {
            Ler(Controller().GetOrder<Order>("ord-5002"));
            using (var outro = NovoServidor())
            {
                ApiController.BaseUrlHomo = outro.Url;

                var r = Controller().GetOrder<Order>("ord-5002");

                Assert.False(r.Sucess);
                Assert.Equal("401", r.Code);
                Assert.Equal(new[] { "GET /orders/ord-5002" }, outro.Requisicoes);
            }
        }

        [Fact]
        public void UsuarioQueNaoEMerchantERecusadoEOProximoEntraDeNovo()
        {
            var r = Controller("suporte@nortenex.test", "senha-adm").GetOrdersEvents<JArray>();

            Assert.False(r.Sucess);
            Assert.Equal("401", r.Code);
            Assert.Equal("Unauthorized - For integration the role must be a MERCHANT", r.Message);
            Assert.Equal(new[] { "POST /auth/token", "GET /auth/user" }, servidor.Requisicoes);

            Assert.Equal(2, Ler(Controller().GetOrdersEvents<JArray>()).Count);
            Assert.Equal("POST /auth/token", servidor.Requisicoes[2]);
        }

        [Fact]
        public void CredencialInvalidaTrazErroDoServidor()
        {
            var r = Controller(senha: "errada").GetOrder<Order>("ord-5001");

            Assert.False(r.Sucess);
            Assert.Equal("401", r.Code);
            Assert.EndsWith("\n -invalid username or password", r.Message);
            Assert.Equal(new[] { "POST /auth/token" }, servidor.Requisicoes);
        }

        [Fact]
        public void ProducaoUsaAUrlDeProducaoEFalhaDeConexaoTrazAMensagemDoTransporte()
        {
            var r = Controller(ambiente: Models.Enums.Environment.Release).GetOrder<Order>("ord-5001");

            Assert.False(r.Sucess);
            Assert.Equal("0", r.Code);
            Assert.False(string.IsNullOrEmpty(r.Message));
            Assert.DoesNotContain("0 - ", r.Message);
            Assert.Empty(servidor.Requisicoes);
        }
    }
}
