using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using Alrarel.ComprovanteMultichannel.Models;
using alrarel.softconnect.integration.api.Controllers;
using alrarel.softconnect.integration.api.Models;
using Mireria.PrintManager.Models;
using MimeKit;
using Newtonsoft.Json.Linq;
using SmtpSink;
using SoftConnectGateway;
using StandInHttp;
using Xunit;
using static Alrarel.ComprovanteMultichannel.Enums.Enumeradores;

namespace Alrarel.ComprovanteMultichannel.Tests
{
    public class ServiceTests : IDisposable
    {
        private readonly string anexo = Path.Combine(Path.GetTempPath(), "comprovante-" + Guid.NewGuid().ToString("N") + ".pdf");

        public ServiceTests()
        {
            File.WriteAllText(anexo, "%PDF-1.4 comprovante 123");
        }

        public void Dispose() => File.Delete(anexo);

        private DadosEnvioModel Dados(int portaSmtp = 0) => new DadosEnvioModel
        {
            ClienteNome = "Cliente Teste",
            ClienteEmail = "cliente@exemplo.example",
            ClienteTelefone = "11999990000",
            Assunto = "Comprovante NFC-e 123",
            Mensagem = "Obrigado pela compra",
            Arquivos = new List<DadosEnvioFileModel> { new DadosEnvioFileModel { ArquivoFisicoOuBase64 = anexo, NomeDoArquivoComExtensao = "comprovante.pdf" } },
            dadosEmailEmpresa = new DadosEmailModel { EmailSMTP = "127.0.0.1", EmailServidorPorta = portaSmtp, EmailEndereco = "loja@exemplo.example", EmailUsuario = "loja", EmailSenha = "senha" },
            SoftconnectCompanyId = "emp1",
            SoftconnectClientId = "cliente",
            SoftconnectClientSecret = "segredo",
            TipoDocumento = Tipo_Documento.NFCe,
            DocumentoAutorizado = true
        };

        /// <summary>
        /// Opens the dialog through Service.OpenMultichannel, does what the user would do once it
        /// shows and, if the dialog is still open afterwards, reads its status line and closes it.
        /// </summary>
        private static Comprovante_AcaoRealizadaOuARealizar Abrir(DadosEnvioModel dados, Action<Form> acao, out string status, out bool preventEscape)
        {
            var service = new Service();
            string lido = null;
            int passos = 0;
            var timer = new Timer { Interval = 100 };
            timer.Tick += (s, e) =>
            {
                var frm = Application.OpenForms.OfType<FrmComprovantePagamentoMultichannel>().FirstOrDefault(f => f.Visible);
                if (frm == null || Application.OpenForms.OfType<Views.FrmLoadStatus>().Any()) return;
                if (passos++ == 0) { acao(frm); return; }
                lido = frm.Controls.Find("lblStatus", true)[0].Text;
                frm.Close();
            };
            timer.Start();
            try
            {
                var acaoRealizada = service.OpenMultichannel(dados);
                status = lido;
                preventEscape = service.PreventEscape;
                return acaoRealizada;
            }
            finally
            {
                timer.Stop();
                timer.Dispose();
            }
        }

        private static Action<Form> Clicar(string botao) => frm => ((Button)frm.Controls.Find(botao, true)[0]).PerformClick();

        [Fact]
        public void Email_ComprovanteChegaAoServidorSmtp()
        {
            using (var smtp = new ServidorSmtp(0))
            {
                smtp.Start();
                var dados = Dados(smtp.Porta);
                Assert.Equal(Comprovante_AcaoRealizadaOuARealizar.EmailEnviado, Abrir(dados, Clicar("btnEmail"), out _, out _));

                var recebida = smtp.Mensagens.Single();
                Assert.Equal("cliente@exemplo.example", recebida.Para.Single());
                var mensagem = MimeMessage.Load(new MemoryStream(System.Text.Encoding.UTF8.GetBytes(recebida.Dados)));
                Assert.Equal("cliente@exemplo.example", mensagem.To.Mailboxes.Single().Address);
                Assert.Equal("loja@exemplo.example", mensagem.From.Mailboxes.Single().Address);
                Assert.Equal("Comprovante NFC-e 123", mensagem.Subject);
                var parte = (MimePart)mensagem.Attachments.Single();
                Assert.Equal(Path.GetFileName(anexo), parte.FileName);
                var conteudo = new MemoryStream();
                parte.Content.DecodeTo(conteudo);
                Assert.Equal("%PDF-1.4 comprovante 123", System.Text.Encoding.ASCII.GetString(conteudo.ToArray()));
                // The attached files are temporary: Mail deletes them after sending.
                Assert.False(File.Exists(anexo));
            }
        }

        [Fact]
        public void Email_ServidorForaOuSemEndereco_FicaNaTelaComOErro()
        {
            using (var fechada = new PortaFechada())
            {
                var dados = Dados(fechada.Porta);
                Assert.Equal(Comprovante_AcaoRealizadaOuARealizar.None, Abrir(dados, Clicar("btnEmail"), out string status, out _));
                Assert.StartsWith("Erro ao enviar o e-mail", status);
                // The files are removed even when the send fails.
                Assert.False(File.Exists(anexo));
            }

            var semEmail = Dados(1);
            semEmail.ClienteEmail = "";
            Assert.Equal(Comprovante_AcaoRealizadaOuARealizar.None, Abrir(semEmail, Clicar("btnEmail"), out string aviso, out _));
            Assert.Equal("Informe o e-mail do cliente.", aviso);
        }

        private static ServidorSoftConnect Gateway(bool parear, out string dispositivo)
        {
            var servidor = new ServidorSoftConnect(Portas.Livre(), "cliente", "segredo");
            servidor.AdicionarEmpresa("emp1", "Loja Centro");
            servidor.Start();
            FrmComprovantePagamentoMultichannel.UrlSoftconnect = servidor.Url;
            var api = new APIController(new ConfigModel { UrlBase = servidor.Url, ClientID = "cliente", ClientSecret = "segredo" });
            dispositivo = api.AddDeviceGetId(new RequisicaoDeviceAdd { CompanyId = "emp1", Name = "Caixa 1" });
            if (parear)
                Assert.True(servidor.Parear(api.GetQRCode(dispositivo).QRCode));
            return servidor;
        }

        [Fact]
        public void Whatsapp_MensagemEArquivoChegamAoGateway()
        {
            var saida = new StringWriter();
            var console = Console.Out;
            using (var servidor = Gateway(true, out string dispositivo))
            {
                var dados = Dados();
                dados.SoftconnectDeviceId = dispositivo;
                Comprovante_AcaoRealizadaOuARealizar acao;
                Console.SetOut(saida);
                try { acao = Abrir(dados, Clicar("btnWhatsapp"), out _, out _); }
                finally { Console.SetOut(console); }
                Assert.Equal(Comprovante_AcaoRealizadaOuARealizar.WhatsappEnviado, acao);

                // 030 writes each answer of the gateway; the ids of the messages sent come from there.
                var api = new APIController(new ConfigModel { UrlBase = servidor.Url, ClientID = "cliente", ClientSecret = "segredo" });
                var enviadas = Regex.Matches(saida.ToString(), "\\{\"data\":\\{\"id\":\"(\\w+)\"\\}\\}").Cast<Match>()
                    .Select(m => (JObject)JObject.Parse(api.GetMessage(m.Groups[1].Value))["data"]).ToList();
                Assert.Equal(2, enviadas.Count);
                Assert.All(enviadas, m => Assert.Equal("11999990000", (string)m["additional"]));
                Assert.Equal("text", (string)enviadas[0]["type"]);
                Assert.Equal("Obrigado pela compra", (string)enviadas[0]["message"]);
                var arquivo = JObject.Parse((string)enviadas[1]["message"]);
                Assert.Equal("file", (string)enviadas[1]["type"]);
                Assert.Equal("comprovante.pdf", (string)arquivo["name"]);
                Assert.Equal("%PDF-1.4 comprovante 123", System.Text.Encoding.ASCII.GetString(Convert.FromBase64String((string)arquivo["content"])));
            }
        }

        [Fact]
        public void Whatsapp_DispositivoNaoPareado_NaoEnvia()
        {
            using (Gateway(false, out string dispositivo))
            {
                var dados = Dados();
                dados.SoftconnectDeviceId = dispositivo;
                Assert.Equal(Comprovante_AcaoRealizadaOuARealizar.None, Abrir(dados, Clicar("btnWhatsapp"), out string status, out _));
                Assert.Equal("WhatsApp não conectado.", status);
            }
        }

        [Fact]
        public void ImprimirOuEsc_DevolvemAAcaoAoChamador()
        {
            Assert.Equal(Comprovante_AcaoRealizadaOuARealizar.Imprimir, Abrir(Dados(), Clicar("btnImprimir"), out _, out bool semEsc));
            Assert.False(semEsc);
            Assert.True(File.Exists(anexo));

            var teclaEsc = typeof(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic | BindingFlags.Instance);
            Assert.Equal(Comprovante_AcaoRealizadaOuARealizar.None,
                Abrir(Dados(), frm => teclaEsc.Invoke(frm, new object[] { new KeyEventArgs(Keys.Escape) }), out _, out bool comEsc));
            Assert.True(comEsc);
        }
    }
}
