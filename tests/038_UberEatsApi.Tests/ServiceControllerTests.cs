using System;
using System.Linq;
using System.Net;
using System.Security.Cryptography;
using System.Threading;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using UberEats.Api.Controller;
using UberEats.Api.Enums;
using UberEats.Api.Helper;
using UberEats.Api.Models;
using UberEats.Api.Models.UberEatsModel.Menus;
using UberEats.Api.Models.UberEatsModel.Orders;
using UberEats.Api.Models.UberEatsModel.Stores;
using UberEatsServer;
using StandInHttp;
using Xunit;

namespace UberEats.Api.Tests
{
    /// <summary>
    /// The controller against the in-process stand-in (fresh data for each test). One class, so the
    /// static settings (URLs, keys) are never shared by two tests at once.
    /// </summary>
    public class ServiceControllerTests : IDisposable
    {
        private static readonly string ChavePrivada, ChavePublica;
        private readonly ServidorUberEats servidor;
        private readonly ServiceController controller;

        static ServiceControllerTests()
        {
            using (var rsa = new RSACryptoServiceProvider(2048))
            {
                ChavePrivada = rsa.ToXmlString(true);
                ChavePublica = rsa.ToXmlString(false);
            }
        }

        public ServiceControllerTests()
        {
            servidor = new ServidorUberEats(Portas.Livre()) { ChavePublicaCpf = ChavePublica };
            servidor.Start();
            ServiceController.UBER_URL = servidor.Url;
            ServiceController.LOGIN_URL = servidor.Url + "/oauth/v2/token";
            GooglePlaceAPI.BaseUrl = servidor.Url;
            GooglePlaceAPI.ApiKey = "chave-google";
            SecurityProcessKey.ChavePrivadaHomologacao = ChavePrivada;
            SecurityProcessKey.ChavePrivadaProducao = null;
            controller = Novo("segredo-uber");
        }

        public void Dispose() => servidor.Dispose();

        private static ServiceController Novo(string segredo) =>
            new ServiceController(new ConfigModel { ClientId = "cliente-uber", ClientSecret = segredo, StoreId = "loja-1", Homologacao = true });

        private static T Ler<T>(ResultModel r)
        {
            Assert.True(r.Success, r.CodeHttp + " " + r.MessageException);
            return JsonConvert.DeserializeObject<T>(r.Data);
        }

        private string[] Ids(ResultModel r) => Ler<NewOrdersModel>(r).orders.Select(o => o.id).ToArray();

        private Models.UberEatsModel.Menus.ItemModel Item(string id) => Ler<MenusRootModel>(controller.GetMenus()).items.Single(i => i.id == id);

        [Fact]
        public void GetToken_LoginHostDaOTokenERecusaCredencialErrada()
        {
            Assert.True(controller.GetToken().Success);

            var recusado = Novo("errado").GetToken();
            Assert.False(recusado.Success);
            Assert.Equal(HttpStatusCode.Unauthorized, recusado.CodeHttp);
            Assert.Equal("invalid_client\r\nClient authentication failed.".Replace("\r\n", Environment.NewLine), recusado.MessageException);
        }

        [Fact]
        public void GetNewOrders_SemTokenFazLoginEListaOsCriadosComDetalhes()
        {
            Assert.Equal(new[] { "pedido-1", "pedido-2" }, Ids(controller.GetNewOrders()));
            Assert.Contains(servidor.Requisicoes, r => r.StartsWith("POST /oauth/v2/token"));
            Assert.Contains("GET /v1/eats/stores/loja-1/created-orders?limit=5", servidor.Requisicoes);

            var pedido = Ler<OrderModel>(controller.GetOrderDetails("pedido-1"));
            Assert.Equal("A1B2C", pedido.display_id);
            Assert.Equal(OrderState.CREATED, pedido.current_state);
            Assert.Equal(OrderType.DELIVERY_BY_UBER, pedido.type);
            Assert.Equal(2, pedido.cart.items[0].quantity);
            Assert.Equal("Bacon", pedido.cart.items[0].selected_modifier_groups[0].selected_items[0].title);
            Assert.Equal(6980, pedido.payment.charges.total.amount);
        }

        [Fact]
        public void GetOrderDetails_EnderecoDoGooglePlaceECpfDecifrado()
        {
            var cliente = Ler<OrderModel>(controller.GetOrderDetails("pedido-1")).eater;
            var endereco = cliente.delivery.location.place_address;
            Assert.Equal("Av. Paulista", endereco.street);
            Assert.Equal("1000", endereco.street_number);
            Assert.Equal("Bela Vista", endereco.neighborhood);
            Assert.Equal("São Paulo", endereco.city);
            Assert.Equal("SP", endereco.state);
            Assert.Equal("01310-100", endereco.postal_code);
            Assert.Equal("Apto 42", endereco.complement);
            Assert.Equal("123.456.789-09", cliente.cpf_capturado);

            // Without CPF the order has no cpf_tax_id; a wrong Google key leaves the address empty.
            Assert.Null(Ler<OrderModel>(controller.GetOrderDetails("pedido-2")).eater.cpf_capturado);
            GooglePlaceAPI.ApiKey = "outra";
            Assert.Equal("REQUEST_DENIED", cliente.delivery.location.google_address.status);
            Assert.Null(cliente.delivery.location.place_address.street);
            Assert.Null(cliente.delivery.location.place_address.complement);
        }

        [Fact]
        public void DecryptCpf_UsaAChaveDoAmbienteDoUltimoController()
        {
            var cliente = Ler<OrderModel>(controller.GetOrderDetails("pedido-1")).eater;
            SecurityProcessKey.ChavePrivadaProducao = ChavePrivada;
            SecurityProcessKey.ChavePrivadaHomologacao = null;
            Assert.Throws<InvalidOperationException>(() => cliente.cpf_capturado);

            new ServiceController(new ConfigModel { StoreId = "loja-1", Homologacao = false });
            Assert.Equal("123.456.789-09", cliente.cpf_capturado);
        }

        [Fact]
        public void SetOrderStatus_AceitarMudaOEstadoETiraDosNovos()
        {
            Assert.True(controller.SetOrderStatus("pedido-1", StatusStartPedido.ACCEPTED_POS_SAVE).Success);
            Assert.Equal(OrderState.ACCEPTED, Ler<OrderModel>(controller.GetOrderDetails("pedido-1")).current_state);
            Assert.Equal(new[] { "pedido-2" }, Ids(controller.GetNewOrders()));
            Assert.Contains("POST /v1/eats/orders/pedido-1/accept_pos_order", servidor.Requisicoes);

            Assert.True(controller.SetOrderStatus("pedido-2", StatusStartPedido.ACCEPTED_POS_SAVE).Success);
            var vazio = controller.GetNewOrders();
            Assert.True(vazio.Success);
            Assert.Empty(Ler<NewOrdersModel>(vazio).orders);
        }

        [Fact]
        public void SetOrderStatus_CancelarEnviaOMotivoEApareceNosCancelados()
        {
            Assert.True(controller.SetOrderStatus("pedido-2", StatusStartPedido.CANCEL, "Acabou o refrigerante", CancelReason.OUT_OF_ITEMS).Success);
            Assert.Equal(new[] { "pedido-2", "pedido-3" }, Ids(controller.GetCanceledOrders()));

            var motivo = JObject.Parse(controller.GetOrderDetails("pedido-2").Data)["cancel_reason"];
            Assert.Equal("OUT_OF_ITEMS", (string)motivo["reason"]);
            Assert.Equal("Acabou o refrigerante", (string)motivo["details"]);
        }

        [Fact]
        public void SetOrderStatus_RespostaDeErroViraMensagem()
        {
            var desconhecido = controller.SetOrderStatus("nao-existe", StatusStartPedido.ACCEPTED_POS_SAVE);
            Assert.False(desconhecido.Success);
            Assert.Equal(HttpStatusCode.NotFound, desconhecido.CodeHttp);
            Assert.Equal("Order not found.", desconhecido.MessageException);

            var jaCancelado = controller.SetOrderStatus("pedido-3", StatusStartPedido.CANCEL);
            Assert.Equal(HttpStatusCode.Conflict, jaCancelado.CodeHttp);
            Assert.Equal("Order is CANCELED.", jaCancelado.MessageException);
        }

        [Fact]
        public void TokenExpirado_ERenovadoEAChamadaReenviada()
        {
            Assert.True(controller.GetStoreStatus().Success);
            servidor.ExpirarTokens();

            var status = controller.SetStoreStatus(StatusDisponibilidade.PAUSED);
            Assert.True(status.Success, status.MessageException);
            Assert.Equal(2, servidor.Requisicoes.Count(r => r.StartsWith("POST /oauth/v2/token")));
            Assert.Equal(2, servidor.Requisicoes.Count(r => r == "POST /v1/eats/store/loja-1/status"));
        }

        [Fact]
        public void LoginRecusadoNaRenovacao_DevolveOErroDoLogin()
        {
            var r = Novo("errado").GetMenus();
            Assert.False(r.Success);
            Assert.Equal(HttpStatusCode.Unauthorized, r.CodeHttp);
            Assert.StartsWith("invalid_client", r.MessageException);
        }

        [Fact]
        public void StoreStatus_PausadaELidaDeVolta()
        {
            Assert.True(controller.SetStoreStatus(StatusDisponibilidade.PAUSED).Success);
            Assert.Equal("PAUSED", Ler<StoreStatus>(controller.GetStoreStatus()).status);
            Assert.True(controller.SetStoreStatus(StatusDisponibilidade.ONLINE).Success);
            Assert.Equal("ONLINE", Ler<StoreStatus>(controller.GetStoreStatus()).status);
        }

        [Fact]
        public void ProductStatusEPreco_AlteramOItemDoMenu()
        {
            Assert.True(controller.SetProductStatus(StatusDisponibilidade.PAUSED, "item-2").Success);
            Assert.Equal(7258118400, Item("item-2").suspension_info.suspension.suspend_until);
            Assert.True(controller.SetProductStatus(StatusDisponibilidade.ONLINE, "item-2").Success);
            Assert.Equal(1, Item("item-2").suspension_info.suspension.suspend_until);

            Assert.True(controller.SetProductPrice("item-2", 850).Success);
            Assert.Equal(850, Item("item-2").price_info.price);

            var desconhecido = controller.SetProductPrice("nao-existe", 100);
            Assert.Equal(HttpStatusCode.NotFound, desconhecido.CodeHttp);
        }

        [Fact]
        public void Menus_LidoAlteradoEGravado()
        {
            var menu = Ler<MenusRootModel>(controller.GetMenus());
            Assert.Equal("Lanches", menu.categories[0].title.translations.en);
            menu.items.Single(i => i.id == "item-1").title.translations.en = "X-Salada";
            menu.modifier_groups = null;
            Assert.True(controller.SetMenus(menu).Success);

            var gravado = Ler<MenusRootModel>(controller.GetMenus());
            Assert.Equal("X-Salada", gravado.items.Single(i => i.id == "item-1").title.translations.en);
            Assert.NotNull(gravado.modifier_groups);
            Assert.True(controller.SetMenusBasedOnGet().Success);
            Assert.Equal(3, Ler<MenusRootModel>(controller.GetMenus()).items.Count);
        }

        /// <summary>The stand-in, but every request to a path ending in caminho gets status and an error body.</summary>
        private class ServidorComErro : ServidorUberEats
        {
            private readonly string caminho, codigo;
            private readonly int status;

            public ServidorComErro(string caminho, int status, string codigo) : base(Portas.Livre())
            {
                this.caminho = caminho;
                this.status = status;
                this.codigo = codigo;
            }

            protected override void Responder(HttpListenerContext ctx)
            {
                if (!ctx.Request.Url.AbsolutePath.EndsWith(caminho))
                {
                    base.Responder(ctx);
                    return;
                }
                lock (trava) Requisicoes.Add(ctx.Request.HttpMethod + " " + ctx.Request.RawUrl);
                Escrever(ctx, status, new JObject { ["code"] = codigo, ["message"] = "Falha no servidor." });
            }
        }

        private static ServidorComErro ComErro(string caminho, int status, string codigo)
        {
            var comErro = new ServidorComErro(caminho, status, codigo);
            comErro.Start();
            ServiceController.UBER_URL = comErro.Url;
            ServiceController.LOGIN_URL = comErro.Url + "/oauth/v2/token";
            return comErro;
        }

        [Fact]
        public void SetMenusBasedOnGet_LeituraComErroNaoGravaOMenu()
        {
            using var comErro = ComErro("/menus", 500, "internal_error");

            var r = controller.SetMenusBasedOnGet();

            Assert.False(r.Success);
            Assert.Equal(HttpStatusCode.InternalServerError, r.CodeHttp);
            Assert.DoesNotContain(comErro.Requisicoes, q => q.StartsWith("PUT"));
        }

        [Fact]
        public void NaoAutorizadoDepoisDoNovoLogin_DevolveOErro()
        {
            using var comErro = ComErro("/created-orders", 401, "unauthorized");

            var chamada = System.Threading.Tasks.Task.Run(() => controller.GetNewOrders());

            Assert.True(chamada.Wait(TimeSpan.FromSeconds(20)), "GetNewOrders não terminou");
            Assert.False(chamada.Result.Success);
            Assert.Equal(HttpStatusCode.Unauthorized, chamada.Result.CodeHttp);
            Assert.Equal(1, comErro.Requisicoes.Count(q => q.StartsWith("POST /oauth/v2/token")));
        }

        [Fact]
        public void Polling_DisparaOsEventosDeNovosECancelados()
        {
            ResultModel novos = null, cancelados = null;
            var chegou = new CountdownEvent(2);
            controller.AutoGetNewOrders += r => { if (novos == null) { novos = r; chegou.Signal(); } };
            controller.AutoGetCanceledOrders += r => { if (cancelados == null) { cancelados = r; chegou.Signal(); } };
            controller.StartAutoGetNewOrders();
            controller.StartAutoGetCanceledOrders();
            try
            {
                Assert.True(chegou.Wait(TimeSpan.FromSeconds(20)));
            }
            finally
            {
                controller.StopAutoGetNewOrders();
                controller.StopAutoGetCanceledOrders();
            }
            Assert.False(controller.BusyAutoGetNewOrders);
            Assert.Equal(new[] { "pedido-1", "pedido-2" }, Ids(novos));
            Assert.Equal(new[] { "pedido-3" }, Ids(cancelados));
        }
    }
}
