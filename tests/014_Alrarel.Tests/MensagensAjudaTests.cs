using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;
using MensagemAjudaSoap;
using MensagensAjuda;
using MensagensAjuda.Visao;
using StandInHttp;
using Xunit;

namespace Alrarel.Tests
{
    public class ServidorFixture : IDisposable
    {
        public ServidorMensagemAjuda Servidor { get; }

        public ServidorFixture()
        {
            Servidor = new ServidorMensagemAjuda(Portas.Livre());
            Servidor.Start();
        }

        public void Dispose() => Servidor.Dispose();
    }

    public class MensagensAjudaTests : IClassFixture<ServidorFixture>, IDisposable
    {
        private readonly ServidorFixture fixture;
        private readonly string pasta = Path.Combine(Path.GetTempPath(), "ajuda_" + Guid.NewGuid().ToString("N"));

        public MensagensAjudaTests(ServidorFixture fixture)
        {
            this.fixture = fixture;
            Directory.CreateDirectory(pasta);
            Tasks.UrlWsAjuda = fixture.Servidor.Url;
        }

        public void Dispose() => Directory.Delete(pasta, true);

        private string Cache => Path.Combine(pasta, "mensagens_App1.json");

        private Tasks Carregar()
        {
            var tasks = new Tasks(1, "Maria", "12345678000199", "Loja Centro", pasta);
            tasks.GetMensagens();
            return tasks;
        }

        [Fact]
        public void GetMensagens_BuscaNoServicoEGuardaJson()
        {
            var tasks = Carregar();

            Assert.Equal(2, tasks.Mensagens.MensagensCount);
            Assert.Contains("\"CodigoErro\":\"778\"", File.ReadAllText(Cache));
        }

        [Fact]
        public void ExistemMensagem_ProcuraPeloCodigoDeErro()
        {
            var tasks = Carregar();

            Assert.True(tasks.ExistemMensagem("778"));
            Assert.False(tasks.ExistemMensagem("999"));
        }

        [Fact]
        public void GetCodigoItemMensagem_DaOIndiceDoItem()
        {
            var tasks = new Tasks(1, "Maria", "12345678000199", pasta);

            Assert.Equal(2, tasks.GetCodigoItemMensagem("Rejeicao: NCM inexistente [nItem:3]"));
            Assert.Equal(0, tasks.GetCodigoItemMensagem("Rejeicao sem item"));
        }

        [Fact]
        public void ExibirFormularioMensagem_PreencheOTextoDaNota()
        {
            var tasks = Carregar();
            var info = new Dictionary<string, string> { { "$NCM$", "99999999" }, { "$xProd$", "Refrigerante" }, { "$ERRO$", "778 - NCM inexistente" } };

            // Without the note's data (frmPrincipal's call) the text stays as the service gave it.
            using (Form form = tasks.ExibirFormularioMensagem("778"))
                Assert.Contains("o NCM $NCM$", form.Controls.Find("txtMensagem", true)[0].Text);
            using (Form form = tasks.ExibirFormularioMensagem("778", info))
            {
                Assert.IsType<frmHelp>(form);
                string texto = form.Controls.Find("txtMensagem", true)[0].Text;
                Assert.Contains("o NCM 99999999 do produto Refrigerante", texto);
                Assert.Equal("778 - NCM inexistente", form.Controls.Find("txtDetalhe", true)[0].Text);
                Assert.Equal("Maria - 12345678000199 - Loja Centro", form.Controls.Find("lblUsuario", true)[0].Text);
            }
            Assert.Null(tasks.ExibirFormularioMensagem("999"));
        }

        [Fact]
        public void GetMensagens_ServicoForaDoAr_LancaEUsaOCache()
        {
            Carregar();
            using var fechada = new PortaFechada();
            Tasks.UrlWsAjuda = fechada.Url + "/servicos/wsMsgAjuda.asmx";
            var tasks = new Tasks(1, "Maria", "12345678000199", pasta);

            Assert.ThrowsAny<Exception>(() => tasks.GetMensagens());
            Assert.True(tasks.ExistemMensagem("778"));
        }

        [Fact]
        public void GetMensagens_RespostaSemMensagens_MantemOCache()
        {
            string cache = "{\"Status\":{\"Codigo\":0,\"Descricao\":\"OK\"},\"DataAt\":\"2026-01-01T00:00:00\","
                + "\"Mensagens\":[{\"CodigoErro\":\"CACHE-1\",\"Mensagem\":\"do cache\"}],\"MensagensCount\":1}";
            string arquivo = Path.Combine(pasta, "mensagens_App2.json");
            File.WriteAllText(arquivo, cache);
            var tasks = new Tasks(2, "Maria", "12345678000199", pasta);

            tasks.GetMensagens();

            Assert.Equal(cache, File.ReadAllText(arquivo));
            Assert.True(tasks.ExistemMensagem("CACHE-1"));
        }

        [Fact]
        public void GetMensagens_StatusDeErro_LancaADescricao()
        {
            var tasks = new Tasks(99, "Maria", "12345678000199", pasta);

            var e = Assert.ThrowsAny<Exception>(() => tasks.GetMensagens());
            Assert.Equal("Aplicativo 99 não encontrado.", e.Message);
        }
    }
}
