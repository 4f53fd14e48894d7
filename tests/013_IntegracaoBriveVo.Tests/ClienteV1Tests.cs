using System;
using System.Linq;
using BackOfficeApi;
using IntegracaoBriveVo.API.Controller;
using IntegracaoBriveVo.Controller;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo.API;
using StandInHttp;
using Xunit;

// The V1 client keeps its token in static state, so the tests run one at a time.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace IntegracaoBriveVo.Tests
{
    /// <summary>
    /// The V1 client core (013) against the back-office stand-in (stubs/BackOfficeApi, data from
    /// backoffice.json) on a free 127.0.0.1 port: paging, a write read back, code 8, code 64 and
    /// token expiry.
    /// </summary>
    public class ClienteV1Tests : IDisposable
    {
        private readonly BackOfficeServer servidor;
        private readonly ConfigModel config;

        public ClienteV1Tests()
        {
            servidor = new BackOfficeServer(Portas.Livre());
            servidor.Start();
            BriveVoController.InvalidarToken();
            config = new ConfigModel
            {
                StoreUrl = servidor.Url,
                ClientID = "cliente-loja-1",
                ClientSecret = "segredo-loja-1",
                DeviceID = "PDV-01",
            };
        }

        public void Dispose()
        {
            servidor.Dispose();
        }

        [Fact]
        public void GetAllPercorreTodasAsPaginas()
        {
            servidor.TamanhoPagina = 2;
            var controller = new ControllerGrupo(config);
            var progresso = new System.Collections.Generic.List<double>();
            controller.AtualizacaoStatusEvent += (atual, total) => progresso.Add(atual);

            ProdutosGrupos grupos = controller.GetAll();

            Assert.True(grupos.valido);
            Assert.Equal(new[] { "Bebidas", "Lanches", "Adicionais" }, grupos.data.Select(g => g.nome));
            Assert.Equal(new double[] { 1, 2 }, progresso);
            Assert.Equal("Sem gelo", grupos.data[0].observacoes.Single().descricao);
        }

        /// <summary>The back office with a totals report two pages long; it notes each page asked for.</summary>
        private class BackOfficeComTotais : BackOfficeServer
        {
            public readonly System.Collections.Generic.List<int> Paginas = new System.Collections.Generic.List<int>();

            public BackOfficeComTotais(int porta) : base(porta) { }

            protected override void Responder(System.Net.HttpListenerContext ctx)
            {
                var pagina = System.Text.RegularExpressions.Regex.Match(ctx.Request.Url.AbsolutePath, @"^/softauth/api/totalizador(/page/(\d+))?$");
                if (!pagina.Success)
                {
                    base.Responder(ctx);
                    return;
                }
                lock (Paginas)
                    Paginas.Add(pagina.Groups[2].Success ? int.Parse(pagina.Groups[2].Value) : 1);
                Escrever(ctx, 200, Newtonsoft.Json.Linq.JObject.Parse("{code: 1, message: 'Sucesso', meta: [{page: {count: 2}}], data: {diario: 10}}"));
            }
        }

        [Fact]
        public void TotaisPedemCadaPagina()
        {
            using (var comTotais = new BackOfficeComTotais(Portas.Livre()))
            {
                comTotais.Start();
                config.StoreUrl = comTotais.Url;

                Assert.True(new ControllerTotalizador(config).Get(0, 0, "", null, null).valido);
                Assert.Equal(new[] { 1, 2 }, comTotais.Paginas);
            }
        }

        [Fact]
        public void GrupoGravadoEhLidoDeVolta()
        {
            var cliente = new BriveVoController(config);

            var resposta = cliente.AddGrupo(new ProdutosGruposData { nome = "Pizzas" });
            Assert.True(resposta.Valido, resposta.message);

            ProdutosGrupos lido = new ControllerGrupo(config).GetByID(resposta.ChaveIDRetorno);
            Assert.True(lido.valido);
            Assert.Equal("Pizzas", lido.data.Single().nome);

            var edicao = cliente.EditGrupo(new ProdutosGruposData { id = (int)resposta.ChaveIDRetorno, nome = "Pizzas doces" });
            Assert.True(edicao.Valido, edicao.message);
            Assert.Equal("Pizzas doces", cliente.GetGrupos(resposta.ChaveIDRetorno).data.Single().nome);
        }

        [Fact]
        public void DadosInvalidosVoltamComCodigo8ECampos()
        {
            var resposta = new BriveVoController(config).AddGrupo(new ProdutosGruposData());

            Assert.False(resposta.Valido);
            Assert.Equal(8, resposta.code);
            Assert.Contains("nome: O campo nome é obrigatório.", resposta.message);
            Assert.Equal(3, new ControllerGrupo(config).GetAll().data.Count);
        }

        [Fact]
        public void DispositivoNaoVinculadoDaCodigo64()
        {
            var controller = new ControllerGrupo(config);
            Assert.True(controller.Get().valido);

            servidor.RevogarDispositivo("PDV-01");

            // The revoked token is refused ("Access Token"), and the next token request is
            // answered with code 64.
            Assert.False(controller.Get().valido);
            var erro = Assert.Throws<Exception>(() => controller.Get());
            Assert.Contains("não está vinculado", erro.Message);

            // Linking the device again (device/add) lets the client back in.
            Assert.True(new BriveVoController(config).AddDevice().valido);
            Assert.True(controller.Get().valido);
        }

        [Fact]
        public void TokenEhRenovadoAntesDeVencer()
        {
            // A token that lives one second: the client takes it as expired ten seconds before
            // its end, so each call asks for a fresh one.
            var dados = Newtonsoft.Json.Linq.JObject.Parse(System.IO.File.ReadAllText(System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "backoffice.json")));
            dados["autenticacao"]["duracaoToken"] = 1;
            string arquivo = System.IO.Path.GetTempFileName();
            System.IO.File.WriteAllText(arquivo, dados.ToString());
            using (var curto = new BackOfficeServer(Portas.Livre(), arquivo))
            {
                curto.Start();
                config.StoreUrl = curto.Url;
                var controller = new ControllerGrupo(config);
                Assert.True(controller.Get().valido);

                System.Threading.Thread.Sleep(1500);

                Assert.True(controller.Get().valido);
            }
            System.IO.File.Delete(arquivo);
        }

        [Fact]
        public void SetorDeImpressaoSemImpressoraEhEditado()
        {
            var controller = new ControllerSetoresImpressao(config);

            // The edit goes as form fields; the null impressora is left out and keeps its value.
            var edicao = controller.Edit(new SetorImpressaoData { id = 1, empresa_id = 1, nome = "Cozinha quente", painel_cozinha = 1, kds_painel = "" }, 1);
            Assert.True(edicao.Valido, edicao.message);

            var setor = controller.GetAll().data.Single(s => s.id == 1);
            Assert.Equal("Cozinha quente", setor.nome);
            Assert.Equal("COZINHA", setor.impressora);
        }

        [Fact]
        public void TokenExpiradoEhRenovado()
        {
            int renovacoes = 0;
            IntegracaoBriveVo.API.Util.TokenManager.TokenChangedDelegate contar = (t, v) => renovacoes++;
            IntegracaoBriveVo.API.Util.TokenManager.TokenChangedIntegracao += contar;
            try
            {
                var controller = new ControllerGrupo(config);
                Assert.True(controller.Get().valido);
                Assert.Equal(1, renovacoes);

                servidor.ExpirarTokens();

                Assert.False(controller.Get().valido);
                Assert.True(controller.Get().valido);
                Assert.Equal(2, renovacoes);
                Assert.Equal(config.Token, BriveVoController.ReturnToken());
            }
            finally
            {
                IntegracaoBriveVo.API.Util.TokenManager.TokenChangedIntegracao -= contar;
            }
        }
    }
}
