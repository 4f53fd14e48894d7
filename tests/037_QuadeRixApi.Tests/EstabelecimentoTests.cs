using System.Net;
using QuadeRix.Api.Controller;
using QuadeRix.Api.Models;
using QuadeRix.Api.Models.QuadeRixModels.EstablishimentManagement;
using Newtonsoft.Json.Linq;
using StandInHttp;
using Xunit;

namespace QuadeRix.Api.Tests
{
    public class EstabelecimentoTests : ComServidor
    {
        [Fact]
        public void StatusSetIsReadBackInConfig()
        {
            Assert.Equal(0, Dados<EstablishimentConfigModel>(Controller.GetEstabelecimentoConfig()).status_estabelecimento);

            Assert.True(Controller.SetEstabelecimentoStatus(1).Success);

            var config = Dados<EstablishimentConfigModel>(Controller.GetEstabelecimentoConfig());
            Assert.Equal(1, config.status_estabelecimento);
            Assert.Equal("Pizzaria do Teste", config.nome);
        }

        [Fact]
        public void LinkWithCodeIsSeenByCheck()
        {
            Assert.False((bool)Dados<JObject>(Controller.GetEstabelecimentoChecarVinculo())["vinculado"]);

            var errado = Controller.SetEstabelecimentoVincular("VINC-XXX");
            Assert.False(errado.Success);
            Assert.Equal(HttpStatusCode.NotFound, errado.CodeHttp);

            Assert.True(Controller.SetEstabelecimentoVincular("VINC-101-A7").Success);
            Assert.True((bool)Dados<JObject>(Controller.GetEstabelecimentoChecarStatusVinculo())["vinculado"]);
        }

        [Fact]
        public void StatusQuadeRixFollowsServerAndIsFalseWhenUnreachable()
        {
            Assert.True(Controller.GetStatusQuadeRix());
            Servidor.Ativo = false;
            Assert.False(Controller.GetStatusQuadeRix());

            using var fechada = new PortaFechada();
            var semServidor = new UaiController(new ConfigModel { AmbienteHomologacao = true, IdEstabelecimento = Estabelecimento, UrlHomologacao = fechada.Url + "/api2" });
            Assert.False(semServidor.GetStatusQuadeRix());
        }

        [Fact]
        public void EnvironmentFlagPicksUrl()
        {
            using var porta = new PortaFechada();
            string fechado = porta.Url + "/api2";
            var producao = new UaiController(new ConfigModel { AmbienteHomologacao = false, IdEstabelecimento = Estabelecimento, UrlHomologacao = fechado, UrlProducao = Servidor.Url });
            Assert.True(producao.GetEstabelecimentoConfig().Success);

            var homologacao = new UaiController(new ConfigModel { AmbienteHomologacao = true, IdEstabelecimento = Estabelecimento, UrlHomologacao = fechado, UrlProducao = Servidor.Url });
            var r = homologacao.GetEstabelecimentoConfig();
            // A refused connection has no status text: the client reports its own and the cause.
            Assert.False(r.Success);
            Assert.Equal("Internal API error", r.MessageHttp);
            Assert.False(string.IsNullOrEmpty(r.MessageException));
        }
    }
}
