using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using alrarel.softconnect.integration.api.Controllers;
using alrarel.softconnect.integration.api.Models;
using alrarel.softconnect.integration.api.Utils;
using Newtonsoft.Json.Linq;
using SoftConnectGateway;
using StandInHttp;
using Xunit;

namespace alrarel.softconnect.integration.api.Tests
{
    public class APIControllerTests : IDisposable
    {
        private readonly ServidorSoftConnect servidor;
        private readonly ConfigModel config;

        public APIControllerTests()
        {
            servidor = new ServidorSoftConnect(Portas.Livre(), "cliente", "segredo");
            servidor.AdicionarEmpresa("emp1", "Loja Centro");
            servidor.Start();
            config = new ConfigModel { UrlBase = servidor.Url, ClientID = "cliente", ClientSecret = "segredo" };
        }

        public void Dispose() => servidor.Dispose();

        private string DispositivoPareado(APIController api)
        {
            string id = api.AddDeviceGetId(new RequisicaoDeviceAdd { CompanyId = "emp1", Name = "Caixa 1" });
            Assert.True(servidor.Parear(api.GetQRCode(id).QRCode));
            return id;
        }

        [Fact]
        public void GetCompanies_ListaAsEmpresasDoGateway()
        {
            var empresas = new APIController(config).GetCompanies().Companies;
            Assert.Equal("Loja Centro", empresas.Single(e => e.Id == "emp1").Name);
        }

        [Fact]
        public void Dispositivo_AdicionadoFicaAguardandoEExcluido()
        {
            var api = new APIController(config);
            Assert.Equal(Enums.Device_Status.OFFLINE, api.GetDeviceStatus());

            string id = api.AddDeviceGetId(new RequisicaoDeviceAdd { CompanyId = "emp1", Name = "Caixa 1" });
            Assert.Equal(id, api.GetDevices().Devices.Single().Id);
            Assert.Equal("waiting", api.GetDevice(id).Situation);
            Assert.Equal(Enums.Device_Status.WAITING, api.GetDeviceStatus());
            Assert.False(api.GetServidorAcessivel());

            Assert.True(api.DeleteDevice(id));
            Assert.Empty(api.GetDevices().Devices);
            Assert.False(api.DeleteDevice(id));
        }

        [Fact]
        public void QrCode_AguardaOCodigoEDepoisDoPareamentoFicaOnline()
        {
            var api = new APIController(config);
            string id = api.AddDeviceGetId(new RequisicaoDeviceAdd { CompanyId = "emp1", Name = "Caixa 1" });

            // The gateway answers the first request without a code; GetQRCode asks again.
            var dados = api.GetQRCode(id);
            Assert.False(dados.Authenticated);
            Assert.NotNull(dados.QRCode);

            Assert.True(servidor.Parear(dados.QRCode));
            Assert.True(api.GetQRCode(id).Authenticated);
            Assert.True(api.GetServidorAcessivel());
            Assert.Equal(id, api.Device.Id);
        }

        [Fact]
        public void QrCode_EnquantoEGeradoPerguntaDeNovoComPausa()
        {
            using (var fixa = new RespostaFixa(200, "{\"data\":{\"authenticated\":false,\"qrcode\":null}}"))
            {
                var api = new APIController(new ConfigModel { UrlBase = fixa.Url, ClientID = "c", ClientSecret = "s" });
                using (new System.Threading.Timer(_ => fixa.Corpo = "{\"data\":{\"authenticated\":false,\"qrcode\":\"Q\"}}", null, 2500, -1))
                    Assert.Equal("Q", api.GetQRCode("d").QRCode);
                Assert.InRange(fixa.Pedidos, 2, 5);
            }
        }

        [Fact]
        public void QrCode_DispositivoDesconhecidoLancaOErroDoGateway()
        {
            var api = new APIController(config);

            var erro = Assert.Throws<Exception>(() => api.GetQRCode("desconhecido"));
            Assert.Contains("Dispositivo não encontrado", erro.Message);
        }

        [Fact]
        public void SendMessage_EnviaEGetMessageDevolveAMensagem()
        {
            var api = new APIController(config);
            string device = DispositivoPareado(api);

            var enviada = JObject.Parse(api.SendMessage(new RequisicaoMessage { CompanyId = "emp1", DeviceId = device, Type = "text", Message = "Seu pedido saiu" }));
            var lida = JObject.Parse(api.GetMessage((string)enviada["data"]["id"]));
            Assert.Equal("Seu pedido saiu", (string)lida["data"]["message"]);
        }

        [Fact]
        public void SendMessageLote_VariasMensagensUmaSoOuNenhuma()
        {
            var api = new APIController(config);
            string device = DispositivoPareado(api);
            var lote = new RequisicaoMessageLot { CompanyId = "emp1", DeviceId = device, Additional = "pedido 7", Messages = new List<string> { "um", "dois" } };

            Assert.Equal(2, ((JArray)JObject.Parse(api.SendMessage(lote))["data"]).Count);

            // A lot of one goes as a single message, keeping Additional.
            lote.Messages = new List<string> { "só" };
            var unica = JObject.Parse(api.SendMessage(lote))["data"];
            Assert.Equal("pedido 7", (string)JObject.Parse(api.GetMessage((string)unica["id"]))["data"]["additional"]);

            Assert.Equal("", api.SendMessage((RequisicaoMessageLot)null));
        }

        [Fact]
        public void ServicoFora_SemTokenOuDepoisDele_LancaErro()
        {
            var api = new APIController(config);
            using var fechada = new PortaFechada();
            config.UrlBase = fechada.Url + "/";
            var erro = Assert.Throws<Exception>(() => api.GetCompanies());
            Assert.NotEqual("OK", erro.Message.ToUpper());

            var foraDoAr = new ConfigModel { UrlBase = fechada.Url + "/", ClientID = "cliente", ClientSecret = "segredo" };
            Assert.Throws<Exception>(() => new APIController(foraDoAr));
        }

        [Fact]
        public void CredenciaisErradas_RecusaOToken()
        {
            config.ClientSecret = "errado";
            var erro = Assert.Throws<Exception>(() => new APIController(config));
            Assert.Contains("invalid_client", erro.Message);
        }

        [Fact]
        public void RespostasComErro_500LancaVaziaDevolveNuloE404SemDispositivo()
        {
            using (var fixa = new RespostaFixa(500, "{\"error\":\"falha\"}"))
            {
                var api = new APIController(new ConfigModel { UrlBase = fixa.Url, ClientID = "c", ClientSecret = "s" });
                Assert.Equal("Erro 500", Assert.Throws<Exception>(() => api.GetCompanies()).Message);
                fixa.Status = 200;
                fixa.Corpo = "";
                Assert.Null(api.GetCompanies());
            }
            Assert.Null(new APIController(config).GetDevice("desconhecido"));
        }

        /// <summary>
        /// A gateway that gives a token and no devices, and one fixed answer on every other route.
        /// </summary>
        private sealed class RespostaFixa : ServidorHttp
        {
            public int Status, Pedidos;
            public string Corpo;
            public string Url { get; }

            public RespostaFixa(int status, string corpo) : this(Portas.Livre(), status, corpo) { }

            private RespostaFixa(int porta, int status, string corpo) : base(porta)
            {
                Status = status;
                Corpo = corpo;
                Url = "http://127.0.0.1:" + porta + "/";
                Start();
            }

            protected override void Responder(HttpListenerContext ctx)
            {
                string caminho = ctx.Request.Url.AbsolutePath;
                if (caminho.Contains("/qrcode/")) Pedidos++;
                string corpo = caminho.EndsWith("/token") ? "{\"access_token\":\"t\",\"expires_in\":3600}" : caminho.EndsWith("/devices") ? "{\"data\":[]}" : Corpo;
                Escrever(ctx, caminho.EndsWith("/token") || caminho.EndsWith("/devices") ? 200 : Status, corpo);
            }
        }
    }
}
