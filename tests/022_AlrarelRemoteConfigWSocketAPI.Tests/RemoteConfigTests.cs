using System;
using System.Threading;
using Alrarel.RemoteConfigWSocket.API.Controllers;
using Alrarel.RemoteConfigWSocket.API.Models;
using Alrarel.RemoteConfigWSocket.API.Models.AddConfigs;
using Newtonsoft.Json.Linq;
using RemoteConfigApi;
using RemoteConfigWSocket.API;
using StandInHttp;
using Xunit;

namespace Alrarel.RemoteConfigWSocket.API.Tests
{
    // RemoteConfigFunctions and RemoteConfigWSockets against the service stand-in
    // (stubs/RemoteConfigApi), started afresh on a free port for each test.
    public class RemoteConfigTests : IDisposable
    {
        private const string App = "Mireria";
        private readonly ServidorRemoteConfig servidor;
        private readonly RemoteConfigFunctions funcs = new RemoteConfigFunctions();

        public RemoteConfigTests()
        {
            servidor = new ServidorRemoteConfig(Portas.Livre(), Portas.Livre());
            servidor.AdicionarUsuario("suporte", "s1");
            servidor.Start();
            RemoteConfigFunctions.WEBSERVICE_FUNCTIONS = servidor.Url;
        }

        public void Dispose() => servidor.Dispose();

        private static AdicionarConfigsDispositivo ConfigCaixa1() => new AdicionarConfigsDispositivo
        {
            AppName = App, CNPJ = "11222333000181", Dispositivo = "CAIXA1", ConfiguracoesPersonalizadas = "{\"Impressora\":\"EPSON\"}",
            ValidadeConfiguracao = new DateTime(2030, 1, 1), UsuarioAlteracao = "suporte", Prioridade = "1"
        };

        private static RemoteConfigConfig MaquinaCaixa1()
        {
            var config = new RemoteConfigConfig { CNPJ = "11222333000181", Dispositivo = "CAIXA1", AppName = App, AppVersao = "1.0", NomePC = "PC1" };
            config.Empresa.NomeEmpresa = "Bar do Zé";
            config.Empresa.UF = "SP";
            config.Empresa.CodigoCidade = "3550308";
            config.Parametros.Add(new RemoteConfigParametros { Param = "Gaveta", Valor = "S" });
            return config;
        }

        [Fact]
        public void Login_AcceptsTheUsersPasswordAndTranslatesTheRefusal()
        {
            var ok = funcs.Login("suporte", "s1", "10.0.0.5");
            Assert.True(ok.Sucesso);
            Assert.Equal("suporte", (string)JObject.Parse(ok.Mensagem)["Usuario"]);

            var recusa = funcs.Login("suporte", "errada", "10.0.0.5");
            Assert.False(recusa.Sucesso);
            Assert.Equal("Usuário ou senha inválidos.. Erro Web Service: Unauthorized", recusa.Mensagem);
        }

        [Fact]
        public void TrocarSenha_ChangesThePasswordThatLoginChecks()
        {
            Assert.True(funcs.TrocarSenha("suporte", "s1", "10.0.0.5", "s2").Sucesso);

            Assert.False(funcs.Login("suporte", "s1", "10.0.0.5").Sucesso);
            Assert.True(funcs.Login("suporte", "s2", "10.0.0.5").Sucesso);
        }

        [Fact]
        public void CadastarConfigDispositivo_IsListedForItsCnpjAndDevice()
        {
            Assert.True(funcs.CadastarConfigDispositivo(ConfigCaixa1()).Sucesso);

            var lista = funcs.ListaConfig(App, "11222333000181", "CAIXA1");
            Assert.True(lista.Sucesso);
            var item = Assert.Single(JArray.Parse(lista.Mensagem));
            Assert.Equal("{\"Impressora\":\"EPSON\"}", (string)item["ConfiguracoesPersonalizadas"]);
            Assert.Empty(JArray.Parse(funcs.ListaConfig(App, "11222333000181", "CAIXA2").Mensagem));
        }

        [Fact]
        public void CadastarConfigUfAndCidade_AreListedByStateAndCity()
        {
            Assert.True(funcs.CadastarConfigUf(new AdicionarConfigsUf
            {
                AppName = App, UsuarioAlteracao = "suporte", ValidadeConfiguracao = new DateTime(2030, 1, 1),
                UfsLsta = new[] { new UfsLista { UF = "SP", CNPJ = new[] { "11222333000181" }, Configuracao = "uf-sp" },
                                  new UfsLista { UF = "RJ", CNPJ = new[] { "44555666000199" }, Configuracao = "uf-rj" } }
            }).Sucesso);
            Assert.True(funcs.CadastarConfigCidade(new AdicionarConfigsCidade
            {
                AppName = App, UsuarioAlteracao = "suporte", ValidadeConfiguracao = new DateTime(2030, 1, 1),
                CidadesLista = new[] { new CidadesLista { CodigoCidade = "3550308", CNPJ = new[] { "11222333000181" }, Configuracao = "cidade-sp" } }
            }).Sucesso);

            Assert.Equal("uf-rj", (string)Assert.Single(JArray.Parse(funcs.ListaConfigsUFs(App, "RJ").Mensagem))["Configuracao"]);
            Assert.Equal(2, JArray.Parse(funcs.ListaConfigsUFs(App).Mensagem).Count);
            Assert.Equal("cidade-sp", (string)Assert.Single(JArray.Parse(funcs.ListaConfigsCidades(App, "3550308").Mensagem))["Configuracao"]);
        }

        [Fact]
        public void CadastarConfigMultiplo_IsListedAmongTheAppsConfigsAndCnpjs()
        {
            Assert.True(funcs.CadastarConfigDispositivo(ConfigCaixa1()).Sucesso);
            Assert.True(funcs.CadastarConfigMultiplo(new AdicionarConfigsMultiplo
            {
                AppName = App, ValidadeConfiguracao = new DateTime(2030, 1, 1),
                MultiplosLista = new[] { new MultiplosLista { CNPJ = new[] { "11222333000181", "44555666000199" }, Dispositivo = new[] { "CAIXA1" }, UsuarioAlteracao = "suporte", Configuracao = "multi" } }
            }).Sucesso);

            Assert.Equal(2, JArray.Parse(funcs.ListaConfigsEspecificas(App).Mensagem).Count);
            Assert.Equal(new[] { "11222333000181", "44555666000199" }, JArray.Parse(funcs.ListaConfigsDeCNPJs(App).Mensagem).ToObject<string[]>());
        }

        [Fact]
        public void ListarAplicacoes_NamesTheAppsTheServiceHolds()
        {
            Assert.True(funcs.CadastarConfigVariaveis("Cozinha", "{\"Tela\":\"1\"}", "suporte").Sucesso);
            Assert.True(funcs.CadastarConfigDispositivo(ConfigCaixa1()).Sucesso);

            var apps = funcs.ListarAplicacoes();
            Assert.True(apps.Sucesso);
            Assert.Equal(new[] { App, "Cozinha" }, JArray.Parse(apps.Mensagem).ToObject<string[]>());
        }

        [Fact]
        public void EnviarConfig_IsWhatCapturarConfigReadsBack()
        {
            RemoteConfigFunctionsEventArgs enviado = null, capturado = null;
            var fim = new ManualResetEvent(false);
            funcs.EnviarConfigEvento += e => { enviado = e; fim.Set(); };
            funcs.EnviarConfig(MaquinaCaixa1(), "{\"Gaveta\":\"COM1\"}");
            Assert.True(fim.WaitOne(10000));
            Assert.True(enviado.Sucesso);

            fim.Reset();
            funcs.CapturarConfigEvento += e => { capturado = e; fim.Set(); };
            funcs.CapturarConfig(MaquinaCaixa1());
            Assert.True(fim.WaitOne(10000));
            Assert.True(capturado.Sucesso);
            var dados = JObject.Parse(capturado.Mensagem);
            Assert.Equal("{\"Gaveta\":\"COM1\"}", (string)dados["Config"]);
            Assert.Equal("Bar do Zé", (string)dados["NomeEmpresa"]);
            Assert.Equal("Gaveta", (string)JArray.Parse((string)dados["Parametros"])[0]["Param"]);

            var avulso = funcs.CapturarConfigAvulso(MaquinaCaixa1());
            Assert.True(avulso.Sucesso);
            Assert.Equal(capturado.Mensagem, avulso.Mensagem);
        }

        [Fact]
        public void RequisitarWS_SendsTheTerminalAndReturnsTheServicesAnswer()
        {
            Assert.True(funcs.CadastarConfigDispositivo(ConfigCaixa1()).Sucesso);
            var terminal = new Terminal { CNPJ = "11222333000181", Dispositivo = "CAIXA1", AppName = App };

            string resposta = new RemoteConfigWSockets().RequisitarWS(terminal, servidor.UrlWebSocket, "ListaConfigs");

            Assert.Equal("CAIXA1", (string)Assert.Single(JArray.Parse(resposta))["Dispositivo"]);
        }

        [Fact]
        public void EmptyAnswer_CapturarConfigAvulsoOfAMachineWithNothingSentFails()
        {
            var r = funcs.CapturarConfigAvulso(MaquinaCaixa1());
            Assert.False(r.Sucesso);
            Assert.Equal("StatusCode: OK - ErrorMessage: - Content: {}", r.Mensagem);
        }

        [Fact]
        public void WrongStatusCode_FailsWithTheServicesTextFirst()
        {
            var semLista = funcs.CadastarConfigUf(new AdicionarConfigsUf { AppName = App });
            Assert.False(semLista.Sucesso);
            Assert.Equal("Lista de configurações vazia.. Erro Web Service: BadRequest", semLista.Mensagem);

            RemoteConfigFunctionsEventArgs enviado = null;
            var fim = new ManualResetEvent(false);
            funcs.EnviarConfigEvento += e => { enviado = e; fim.Set(); };
            var semCnpj = MaquinaCaixa1();
            semCnpj.CNPJ = null;
            funcs.EnviarConfig(semCnpj, "x");
            Assert.True(fim.WaitOne(10000));
            Assert.False(enviado.Sucesso);
            Assert.StartsWith("StatusCode: BadRequest", enviado.Mensagem);
        }

        [Fact]
        public void ServiceDown_EveryCallFailsWithoutThrowing()
        {
            using var fechada = new PortaFechada();
            RemoteConfigFunctions.WEBSERVICE_FUNCTIONS = fechada.Url + "/";

            var login = funcs.Login("suporte", "s1", "10.0.0.5");
            Assert.False(login.Sucesso);
            Assert.StartsWith("Ouve um erro:", login.Mensagem);

            Assert.False(funcs.CapturarConfigAvulso(MaquinaCaixa1()).Sucesso);

            RemoteConfigFunctionsEventArgs capturado = null;
            var fim = new ManualResetEvent(false);
            funcs.CapturarConfigEvento += e => { capturado = e; fim.Set(); };
            funcs.CapturarConfig(MaquinaCaixa1());
            Assert.True(fim.WaitOne(10000));
            Assert.False(capturado.Sucesso);

            var terminal = new Terminal { CNPJ = "11222333000181", Dispositivo = "CAIXA1", AppName = App };
            Assert.Equal("", new RemoteConfigWSockets().RequisitarWS(terminal, "wss://127.0.0.1:" + fechada.Porta + "/Terminal", "ListaConfigs", 1));
        }
    }
}
