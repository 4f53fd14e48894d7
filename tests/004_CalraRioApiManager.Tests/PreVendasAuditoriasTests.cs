using System;
using System.Collections.Generic;
using System.Linq;
using CalraRio.ApiManager.Controller;
using CalraRio.ApiManager.Controller.Integracao.Auditoria;
using CalraRio.ApiManager.Integracao.Auditoria.Model;
using CalraRio.ApiManager.Model;
using CalraRio.ApiManager.Util;
using Mireria.DataManager.Modelo;
using StandInHttp;
using Xunit;

namespace CalraRio.ApiManager.Tests
{
    /// <summary>
    /// Pre-sales and orders read back from what was sent, audits, and the health-status path of
    /// the online check (the audit and health hosts served by the same stand-in).
    /// </summary>
    public partial class ApiManagerTests
    {
        private static readonly Random Sorteio = new Random();

        private string BaseStandIn => backOffice.Servidor.Url.Substring(0, backOffice.Servidor.Url.Length - "/softauth".Length);

        /// <summary>Sends a sale of two X-Burgers, paid in cash unless other payments are given; its number is unique to the test.</summary>
        private static Pedido EnviarVenda(int numero, string xmlAutorizado = null, List<Pagamento> pagamentos = null)
        {
            var pedido = new Pedido
            {
                Chave = Guid.NewGuid().ToString(),
                NFCe_NRO = numero,
                NFCe_Serie = "7",
                NFCe_XML = xmlAutorizado,
                DataVenda = DateTime.Today,
                HoraVenda = DateTime.Now,
                Itens = new List<PedidoItem>
                {
                    new PedidoItem { Mercadoria = new Mercadoria { ID = 2 }, MercadoriaID = 2, PrecoBruto = 18.90m, Preco = 18.90m, Quantidade = 2, SubTotal = 37.80m },
                },
                Pagamentos = pagamentos ?? new List<Pagamento>
                {
                    new Pagamento { Descricao = "DINHEIRO", ValorPago = 37.80m, NumeroParcelas = 1, Tag = new FormaPagamento { NFCe_tPag = "01" } },
                },
            };
            Assert.True(ApiManagerController.EnviarPedido(pedido, new List<ContasReceber>(), new List<Cartao>(), new Empresa { ID = 1 }, new List<BriveVoFormaPagamento>()), pedido.CacheErro);
            return pedido;
        }

        [Fact]
        public void PreVendaListadaAbertaBloqueadaEDesbloqueada()
        {
            int numero = Sorteio.Next(100000, 999999);
            Pedido enviado = EnviarVenda(numero);

            Pedido linha = ApiManagerController.GetListaPedidos(numero, 7, default(DateTime), default(DateTime), null, false, 0).Single();
            Assert.Equal(enviado.Chave, linha.Chave);
            Assert.False(linha.cancelado);
            Assert.Equal(37.80m, linha.Itens.Single().Preco);
            Assert.Empty(ApiManagerController.GetListaPedidos(numero, 7, default(DateTime), default(DateTime), null, true, 0));

            string mensagem = "";
            Pedido preVenda = ApiManagerController.GetPreVenda(linha.ID, ref mensagem);
            Assert.Equal(enviado.Chave, preVenda.Chave);
            PedidoItem item = preVenda.Itens.Single();
            Assert.Equal("X-Burger", item.DescricaoItem);
            Assert.Equal(2m, item.Quantidade);
            Assert.Equal(37.80m, preVenda.Pagamentos.Single().ValorPago);

            // Opened once, it is locked until unlocked.
            Assert.Null(ApiManagerController.GetPreVenda(linha.ID, ref mensagem));
            Assert.Contains("bloqueada", mensagem);
            Assert.True(ApiManagerController.DesbloquearPrevenda(enviado.Chave));
            Assert.NotNull(ApiManagerController.GetPreVenda(linha.ID, ref mensagem));
            Assert.False(ApiManagerController.DesbloquearPrevenda(Guid.NewGuid().ToString()));
        }

        [Fact]
        public void PreVendaPagaEmDuasFormasTrazCadaPagamentoUmaVez()
        {
            int numero = Sorteio.Next(100000, 999999);
            Pedido pedido = EnviarVenda(numero, null, new List<Pagamento>
            {
                new Pagamento { Descricao = "DINHEIRO", ValorPago = 20.00m, NumeroParcelas = 1, Tag = new FormaPagamento { NFCe_tPag = "01" } },
                new Pagamento { Descricao = "PIX", ValorPago = 17.80m, NumeroParcelas = 1, Tag = new FormaPagamento { NFCe_tPag = "17" } },
            });

            string mensagem = "";
            int id = ApiManagerController.GetListaPedidos(numero, 7, default(DateTime), default(DateTime), null, false, 0).Single().ID;
            Pedido preVenda = ApiManagerController.GetPreVenda(id, ref mensagem);
            Assert.Equal(new[] { 17.80m, 20.00m }, preVenda.Pagamentos.Select(p => p.ValorPago).OrderBy(v => v));
            Assert.True(ApiManagerController.DesbloquearPrevenda(pedido.Chave));
        }

        [Fact]
        public void PedidoEChaveDeAcessoDaNota()
        {
            int numero = Sorteio.Next(100000, 999999);
            string chave = "3524031122233300018165007" + numero.ToString("000000000") + "1" + "12345678" + "9";
            Pedido comNota = EnviarVenda(numero, "<nfeProc><NFe><infNFe Id=\"NFe" + chave + "\" versao=\"4.00\"></infNFe></NFe></nfeProc>");
            Pedido semNota = EnviarVenda(numero + 1);

            int id = ApiManagerController.GetListaPedidos(numero, 7, default(DateTime), default(DateTime), null, null, 0).Single().ID;
            string mensagem = "";
            Pedido pedido = ApiManagerController.GetPedido(id, ref mensagem);
            Assert.Equal(comNota.Chave, pedido.Chave);
            Assert.Equal(chave, pedido.NFCe_Chave);
            Assert.Equal(comNota.Chave, ApiManagerController.GetPedido(numero.ToString(), "7", "65", "").Chave);
            Assert.Null(ApiManagerController.GetPedido(int.MaxValue, ref mensagem));

            Assert.Equal(chave, ApiManagerController.GetChaveAcesso(comNota.Chave));
            Assert.Equal("", ApiManagerController.GetChaveAcesso(semNota.Chave));
        }

        [Fact]
        public void AuditoriaEnviadaELidaPorFiltro()
        {
            ControllerAudit.WEBSERVICE_URL_PROD = BaseStandIn + "/eventos";
            var config = new ConfigAudits { AppDestino = "brivevo", Cnpj = "11222333000181", EnvironmentWS = EnvironmentServer.Prod };
            var controller = new ControllerAudit(config);

            Audit enviada = controller.PostAudit(new Audit
            {
                company_identification = config.Cnpj,
                operation_date = "2024-03-05 10:15:00",
                source_application = config.AppOrigem,
                target_application = config.AppDestino,
                origin_launch = "cancelamento",
                shift = "1",
                action_description = "Venda 123 cancelada",
            });
            Assert.False(string.IsNullOrEmpty(enviada.id));

            var filtro = new AuditFilters { LancamentoOrigem = "cancelamento,cancelamento_item", DateStart = "2024-03-05", DateEnd = "2024-03-05", Shift = "1" };
            Assert.Contains(controller.GetAudits(filtro), a => a.id == enviada.id);
            filtro.Shift = "2";
            Assert.DoesNotContain(controller.GetAudits(filtro), a => a.id == enviada.id);
            Assert.Equal("Venda 123 cancelada", controller.GetAudit(enviada.id).action_description);

            // A refused audit (no company) throws with the service's message.
            var erro = Assert.Throws<Exception>(() => controller.PostAudit(new Audit { operation_date = "2024-03-05 10:15:00", origin_launch = "cancelamento" }));
            Assert.Contains("company_identification", erro.Message);
        }

        [Fact]
        public void SistemaOnlinePeloHealthCheck()
        {
            HealthCheck.WsUrl = BaseStandIn + "/monitor/";
            try
            {
                // The health service alone decides: a device the back office refuses still counts
                // as online while the store host answers.
                ControllerBase.SetConfig(new ConfigBriveVo { URL = backOffice.Servidor.Url + "/api", ClientID = "cliente-loja-1", SecretID = "segredo-loja-1", DeviceID = "PDV-99" });
                Assert.True(ApiManagerController.TestarSistemaOnline());

                using (var fechada = new PortaFechada())
                {
                    ControllerBase.SetConfig(new ConfigBriveVo { URL = fechada.Url + "/softauth/api", ClientID = "cliente-loja-1", SecretID = "segredo-loja-1", DeviceID = "PDV-01" });
                    Assert.False(ApiManagerController.TestarSistemaOnline());
                }
            }
            finally
            {
                HealthCheck.WsUrl = backOffice.Monitor.Url + "/";
            }
        }
    }
}
