using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Threading;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using QuadeRix.Api.Enums;
using QuadeRix.Api.Models;
using QuadeRix.Api.Models.QuadeRixModels.OrderManagement;
using QuadeRix.Api.Models.QuadeRixModels.OrderManagement.Address;
using Xunit;

namespace QuadeRix.Api.Tests
{
    public class PedidosTests : ComServidor
    {
        private List<string> Pedidos(OrderStatus status)
        {
            return Dados<List<OrderSimpleModel>>(Controller.GetNewOrders((int)status)).Select(o => o.cod_pedido).ToList();
        }

        [Fact]
        public void NewOrdersAndTheirDetails()
        {
            Assert.Equal(new[] { "QX-5001", "QX-5002" }, Pedidos(OrderStatus.PENDENTE));

            var entrega = Dados<OrderModel>(Controller.GetOrderDetails("QX-5001"));
            Assert.Equal(OrderDeliveryType.DELIVERY, entrega.GetDeliveryType());
            Assert.Equal("Rua das Flores", Assert.IsType<AddressModel>(entrega.endereco).rua);
            Assert.Equal("Catupiry", entrega.produtos[0].adicionais[0].nome);
            Assert.Equal("Maria Teste", entrega.usuario.nome);

            var retirada = Dados<OrderModel>(Controller.GetOrderDetails("QX-5002"));
            Assert.Equal(OrderDeliveryType.PICKUP, retirada.GetDeliveryType());
            Assert.Null(retirada.endereco);
            Assert.Equal("BEMVINDO", retirada.cupom.codigo);
        }

        [Fact]
        public void PickupOrderSurvivesAJsonRoundTrip()
        {
            var retirada = Dados<OrderModel>(Controller.GetOrderDetails("QX-5002"));

            var copia = JsonConvert.DeserializeObject<OrderModel>(JsonConvert.SerializeObject(retirada));

            Assert.Null(copia.endereco);
            Assert.Equal(OrderDeliveryType.PICKUP, copia.GetDeliveryType());
        }

        [Fact]
        public void AcceptedOrderLeavesPendingList()
        {
            Assert.True(Controller.SetOrderAccept("QX-5001").Success);

            Assert.Equal((int)OrderStatus.CONFIRMADO, Dados<OrderModel>(Controller.GetOrderDetails("QX-5001")).status.id);
            Assert.Equal(new[] { "QX-5002" }, Pedidos(OrderStatus.PENDENTE));
            Assert.Equal(new[] { "QX-5001" }, Pedidos(OrderStatus.CONFIRMADO));
        }

        [Fact]
        public void CancelledOrderCarriesReason()
        {
            Assert.True(Controller.SetOrderCancel("QX-5002", "Sem entregador").Success);

            var detalhe = Controller.GetOrderDetails("QX-5002");
            Assert.Equal((int)OrderStatus.CANCELADO, Dados<OrderModel>(detalhe).status.id);
            Assert.Equal("Sem entregador", (string)JObject.Parse(detalhe.Data)["data"]["motivo_cancelamento"]);
            Assert.Equal(new[] { "QX-4990", "QX-5002" }, Pedidos(OrderStatus.CANCELADO).OrderBy(c => c));
        }

        [Fact]
        public void NotifiedOrderIsReady()
        {
            Assert.True(Controller.SetOrderNotify("QX-5001").Success);

            var pedido = Dados<OrderModel>(Controller.GetOrderDetails("QX-5001"));
            Assert.Equal(1, pedido.pedido_pronto);
            Assert.NotNull(pedido.data_pedido_pronto);
        }

        [Fact]
        public void UnknownOrderGivesCodeAndMessage()
        {
            var r = Controller.GetOrderDetails("QX-0000");

            Assert.False(r.Success);
            Assert.Equal(HttpStatusCode.NotFound, r.CodeHttp);
            Assert.Equal(new[] { "not_found", "Pedido inexistente" }, r.MessageException.Split('\n').Select(l => l.Trim()));
        }

        [Fact]
        public void RefusedTokenGivesOnlyTheMessage()
        {
            Servidor.RevogarTokens();

            var r = Controller.GetNewOrders((int)OrderStatus.PENDENTE);

            Assert.False(r.Success);
            Assert.Equal(HttpStatusCode.Unauthorized, r.CodeHttp);
            // error_code "unauthorized" repeats the status text "Unauthorized", so it is left out.
            Assert.Equal("Token inválido", r.MessageException);
        }

        [Fact]
        public void PollingRaisesNewAndCancelledOrders()
        {
            ResultModel novos = null, cancelados = null;
            var chegouNovos = new ManualResetEventSlim();
            var chegouCancelados = new ManualResetEventSlim();
            Action<ResultModel> aoNovos = r => { novos = r; chegouNovos.Set(); };
            Action<ResultModel> aoCancelados = r => { cancelados = r; chegouCancelados.Set(); };
            Controller.SetEventAutoGetNewOrders(aoNovos, false);
            Controller.SetEventAutoGetCancelledOrders(aoCancelados, false);
            try
            {
                Controller.StartAutoGetNewOrders();
                Controller.StartAutoGetCanceledOrders();
                Assert.True(chegouNovos.Wait(TimeSpan.FromSeconds(20)));
                Assert.True(chegouCancelados.Wait(TimeSpan.FromSeconds(20)));
            }
            finally
            {
                Controller.StopAutoGetNewOrders();
                Controller.StopAutoGetCancelledOrders();
                Controller.SetEventAutoGetNewOrders(aoNovos, true);
                Controller.SetEventAutoGetCancelledOrders(aoCancelados, true);
            }

            Assert.Equal(new[] { "QX-5001", "QX-5002" }, Dados<List<OrderSimpleModel>>(novos).Select(o => o.cod_pedido));
            Assert.Equal(new[] { "QX-4990" }, Dados<List<OrderSimpleModel>>(cancelados).Select(o => o.cod_pedido));
        }
    }
}
