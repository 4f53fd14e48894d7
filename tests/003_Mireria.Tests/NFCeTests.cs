using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using ApiFiscalNFeManager;
using ApiFiscalNFeManager.Emissao;
using Microsoft.ApplicationInsights.Extensibility;
using Mireria.ApiFiscalNFeManager;
using Mireria.Configuracao;
using Mireria.Configuracao.Enuns;
using Mireria.DataManager.Controle;
using Mireria.DataManager.Modelo;
using Mireria.DataManager.Util;
using NFeManager.API.Controllers;
using NFeManager.Integracao.Models;
using Xunit;

namespace Mireria.ApiFiscalNFeManager.Tests
{
    // 003's jobs (NFC-e 4.00) against the SEFAZ stand-in (stubs/Sefaz) on 127.0.0.1, reached through 016's setting
    // SefazUrlBase; the DANFE printed by 018 on the CUPS queue "PDF" (cups-pdf, writing to ~/PDF) that .ci/run sets up.
    // Data/teste-a1.pfx (password "teste") is 016's test certificate.
    public static class Programa
    {
        public static void Main() { }
    }

    public class NFCeTests : IDisposable
    {
        private const string CNPJ = "12345678000195";
        private static readonly string Pasta = AppDomain.CurrentDomain.BaseDirectory;
        private static readonly string Temp = Path.Combine(Path.GetTempPath(), "nfe003-" + Guid.NewGuid().ToString("N"));
        private static int numero = 1000;
        private readonly Sefaz.SefazServer sefaz;
        // 039's backup service and the telemetry ingestion: a port that refuses, kept for the whole run (a send still
        // under way after its test must not reach a port that a later stand-in took).
        private static readonly StandInHttp.PortaFechada Fechada = new StandInHttp.PortaFechada();

        /// <summary>The settings go to a mireria.xml of this run's own.</summary>
        static NFCeTests()
        {
            if (System.Reflection.Assembly.GetEntryAssembly() == null)
                AppDomain.CurrentDomain.ExecuteAssembly(typeof(NFCeTests).Assembly.Location);
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(Temp, "config"));
            ProvedorConfiguracao.PATH_COMPATIBILIDADEV1 = Path.Combine(Temp, "compartilhado", "mireria.xml");
        }

        public NFCeTests()
        {
            XmlAzureBackup.XmlAzureBackup.AZURE_SERVIDOR = Fechada.Url + "/";
            TelemetryConfiguration.Active.TelemetryChannel.EndpointAddress = Fechada.Url + "/v2/track";
            sefaz = new Sefaz.SefazServer(StandInHttp.Portas.Livre());
            sefaz.Start();
            SefazUrlBase(sefaz.Url);
            Webservice.UrlSefazTeste = sefaz.Url;
            using (var urls = new ConsultaUrlNfce.ServidorUrlsNfce(StandInHttp.Portas.Livre(), Path.Combine(Pasta, "Data", "estados.json")))
            {
                urls.Start();
                Alrarel.ConsultaUrlNfce.Api.Consultar.UrlWebService = urls.Url;
                Core.AtualizarUrls();
            }

            MireriaConfig.ServidorTipo = TipoServidor.MYSQL;
            MireriaConfig.BAR_TipoBanco = TipoServidor.MYSQL;
            MireriaConfig.Mobilidade_Servidor = "127.0.0.1";
            MireriaConfig.Mobilidade_ServidorDatabase = "mireria_test";
            MireriaConfig.Mobilidade_ServidorUsuario = "mireria";
            MireriaConfig.Mobilidade_ServidorSenha = "mireria";

            MireriaConfig.NFCe_IsCertificateCloud = true;
            MireriaConfig.NFCe_CertificadoArquivo = Convert.ToBase64String(File.ReadAllBytes(Path.Combine(Pasta, "Data", "teste-a1.pfx")));
            MireriaConfig.NFCe_CertificadoSenha = "teste";
            MireriaConfig.NFCe_TipoAmbiente = 2;
            MireriaConfig.NFCe_TipoEmissao = 1;
            MireriaConfig.NFCe_UF = "RS";
            MireriaConfig.NFCe_CNPJ = CNPJ;
            MireriaConfig.NFCe_CSC = "CSC0000000000001";
            MireriaConfig.NFCe_OrdemCSC = "000001";
            MireriaConfig.NFCe_Serie = 1;
            MireriaConfig.NFCe_PastaCNPJ = Path.Combine(Temp, "xml");
            MireriaConfig.NFCe_TestarConexaoInternet = false;
            MireriaConfig.NFCe_TimeoutProcessamento = 20;
            MireriaConfig.NFCe_Imprimir_Bobina_58mm = true;
            MireriaConfig.NFCe_Impressora = "PDF";
            MireriaConfig.NFCe_ContingenciaQuantidadeViasImpressao = 1;
            MireriaConfig.NFCe_MotivoContigencia = "SEFAZ FORA DO AR NO MOMENTO DA VENDA";
            MireriaConfig.NFCe_DataHoraContigencia = string.Empty;
            MireriaConfig.Impressoes_ComprovanteVendaTipoGeracao = Impressoes_ComprovanteVendaTipoGeracao.IMPRIMIR;
        }

        public void Dispose()
        {
            BackupXmlTimer.Parar();
            sefaz.Dispose();
            SefazUrlBase("");
            MireriaConfig.NFCe_TipoEmissao = 1;
        }

        /// <summary>016's setting SefazUrlBase (its settings class is internal to 016).</summary>
        private static void SefazUrlBase(string url)
        {
            var tipo = typeof(CertificadoController).Assembly.GetType("NFeManager.API.My.MySettings");
            var padrao = tipo.GetProperty("Default", BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic).GetValue(null);
            tipo.GetProperty("SefazUrlBase").SetValue(padrao, url);
        }

        private static Empresa Empresa() => new Empresa
        {
            CNPJ = CNPJ, RazaoSocial = "EMPRESA TESTE", Endereco = "RUA A", Numero = "1", Bairro = "CENTRO", Cidade = "PORTO ALEGRE",
            CodigoCidade = 4314902, UF = "RS", CEP = "90000-000", IE = "096/0000000", Fone = "5133330000", RegimeTributario = 3
        };

        private static PedidoItem Item(int id, string descricao, decimal qtd, decimal preco) => new PedidoItem
        {
            MercadoriaID = id, DescricaoItem = descricao, Quantidade = qtd, Preco = preco, PrecoBruto = preco, NFCe_ValorProd = qtd * preco,
            Mercadoria = new Mercadoria { ID = id, NCM = "21069090", AliquotaCodigo = "01", Unidade = "UN", NFCe_CFOP = 5102, TipoPIS = 6 }
        };

        /// <summary>A sale of two items (2 x 5.00 and 1 x 7.50) paid in cash, with the next NFC-e number.</summary>
        private static Pedido Pedido()
        {
            var pedido = new Pedido
            {
                NFCe_NRO = Interlocked.Increment(ref numero), NFCe_Serie = "1", NFCe_TipoEmissao = 1, DataVenda = DateTime.Today, HoraVenda = DateTime.Now,
                ValorProd = 17.50m, ValorTotal = 17.50m,
                Itens = new List<PedidoItem> { Item(1, "CAFE", 2, 5.00m), Item(2, "PAO DE QUEIJO", 1, 7.50m) },
                Pagamentos = new List<Pagamento> { new Pagamento { Descricao = "DINHEIRO", ValorPago = 17.50m, Tag = new FormaPagamento { Descricao = "DINHEIRO", NFCe_tPag = "01" } } }
            };
            return pedido;
        }

        /// <summary>
        /// The send dialog, as the program opens it after a sale; returns when it closes. A dialog still open after
        /// a minute (an error shown in it) is closed, as its Voltar button would, so that the test fails instead of waiting.
        /// </summary>
        private static DialogResult Enviar(Pedido pedido, bool ocultarRejeicao = false)
        {
            using (var form = new FormIteracaoServico(pedido, Empresa(), new MensagensAjuda.Tasks(1, "CAIXA", CNPJ, Temp), "sessao-teste", true, new List<Cartao>()) { OcultarRejeicao = ocultarRejeicao })
            using (new System.Threading.Timer(_ => form.BeginInvoke(new Action(() =>
            {
                typeof(FormIteracaoServico).GetField("buttonClose", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(form, true);
                form.Close();
            })), null, 60000, Timeout.Infinite))
                return form.ShowDialog();
        }

        /// <summary>Emits the sale through Core and the emitter, as FormIteracaoServico does, keeping key and protocol.</summary>
        private static RetEventos Emitir(Pedido pedido)
        {
            Core.Empresa = Empresa();
            var ret = Core.GetEmissor().EnviarNF(Core.GerarDocumentoFiscal(ref pedido), true);
            Assert.True(ret.Autorizado, string.Join("; ", ret.ListaErros.Select(e => e.Codigo + " " + e.Descricao)));
            pedido.NFCe_Chave = ret.ChaveAcesso;
            pedido.NFCe_Protocolo = ret.ProtocoloRetorno;
            pedido.NFCe_Data = ret.DataHoraRetornoSucesso?.ToString("yyyy-MM-ddTHH:mm:sszzz");
            return ret;
        }

        /// <summary>Runs a print and waits for cups-pdf to write a new PDF in ~/PDF; true when one came.</summary>
        private static bool Impresso(Action imprimir)
        {
            string saida = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF");
            var antes = Directory.Exists(saida) ? Directory.GetFiles(saida) : new string[0];
            imprimir();
            for (int i = 0; i < 100; i++, Thread.Sleep(200))
            {
                string novo = Directory.Exists(saida) ? Directory.GetFiles(saida).Except(antes).FirstOrDefault() : null;
                if (novo == null) continue;
                Thread.Sleep(500);
                File.Delete(novo);
                return true;
            }
            return false;
        }

        [Fact]
        public void Venda_DeDoisItens_AutorizadaPeloFormularioEDanfeImpressa()
        {
            var pedido = Pedido();
            DialogResult resultado = DialogResult.None;

            Assert.True(Impresso(() => resultado = Enviar(pedido)), "no DANFE reached the queue");

            Assert.Equal(DialogResult.OK, resultado);
            Assert.Equal("100", pedido.NFCe_cStat);
            Assert.Equal(44, pedido.NFCe_Chave.Length);
            Assert.Equal('1', pedido.NFCe_Chave[34]);
            Assert.False(string.IsNullOrEmpty(pedido.NFCe_Protocolo));
            Assert.Equal(pedido.NFCe_Protocolo + "_VERSAO_NFCE_4_00", pedido.NFCe_ProtocoloInterno);
            Assert.Equal(17.50m, pedido.NFCe_vNF);
            Assert.Equal(2, pedido.NFCe_XML.Split(new[] { "<det " }, StringSplitOptions.None).Length - 1);
            Assert.Equal(pedido.NFCe_NRO + 1, MireriaConfig.NFCe_Numero);
        }

        [Fact]
        public void SefazForaDoAr_ContingenciaAutomatica_EmitidaOffLineEImpressa()
        {
            var pedido = Pedido();
            using (var fora = new StandInHttp.PortaFechada())
            {
                SefazUrlBase(fora.Url);
                Webservice.UrlSefazTeste = fora.Url;

                Assert.True(Impresso(() => Assert.Equal(DialogResult.OK, Enviar(pedido))), "no DANFE reached the queue");
            }

            Assert.Equal(9, pedido.NFCe_TipoEmissao);
            Assert.Equal(9, MireriaConfig.NFCe_TipoEmissao);
            Assert.Equal("999", pedido.NFCe_cStat);
            Assert.Equal('9', pedido.NFCe_Chave[34]);
            Assert.Equal(MireriaConfig.NFCe_MotivoContigencia, pedido.NFCe_MotivoContingencia);
            Assert.False(string.IsNullOrEmpty(Core.DeserializeDigetValueModel(pedido.NFCe_DigestValue).Contingencia));
        }

        [Fact]
        public void NotaRejeitada_CodigoDaListaDeContingencia_NaoEntraEmContingenciaENaoAvancaNumero()
        {
            CodigosContingencia("105", "204", "539");
            var primeira = Pedido();
            Emitir(primeira);
            MireriaConfig.NFCe_Numero = 1;
            // Same number and series: SEFAZ answers 204 (duplicate), a code of the contingency list.
            var repetida = Pedido();
            repetida.NFCe_NRO = primeira.NFCe_NRO;
            repetida.HoraVenda = primeira.HoraVenda;

            Assert.Equal(DialogResult.OK, Enviar(repetida, ocultarRejeicao: true));

            Assert.Equal("204", repetida.NFCe_cStat);
            Assert.False(string.IsNullOrEmpty(repetida.NFCe_MsgErro));
            Assert.Equal(1, repetida.NFCe_TipoEmissao);
            Assert.Equal(1, MireriaConfig.NFCe_TipoEmissao);
            Assert.Null(repetida.NFCe_Protocolo);
            Assert.Equal(1, MireriaConfig.NFCe_Numero);
        }

        /// <summary>The contingency-codes API (stand-in) answers these codes; ContingenciaAutomatica fetches and keeps them.</summary>
        private static void CodigosContingencia(params string[] codigos)
        {
            string arquivo = Path.Combine(Temp, "codigos-" + Guid.NewGuid().ToString("N") + ".json");
            Directory.CreateDirectory(Temp);
            File.WriteAllText(arquivo, "[" + string.Join(",", codigos.Select(c => "{\"Codigo\":\"" + c + "\",\"Descricao\":\"\"}")) + "]");
            using (var api = new ContingenciaApi.ServidorCodigosContingencia(StandInHttp.Portas.Livre(), arquivo))
            {
                api.Start();
                Util.ContingenciaAutomatica.URL_LISTA_CODIGOS = api.Url;
                Util.ContingenciaAutomatica.AtualizarListaCodigosContingencia();
            }
        }

        [Fact]
        public void ListaDeContingencia_BaixadaDaApi_ApiForaDoArMantemAUltima()
        {
            CodigosContingencia("105", "539");
            Assert.False(Util.ContingenciaAutomatica.EntrarEmContingencia("539"));
            Assert.True(Util.ContingenciaAutomatica.EntrarEmContingencia("204"));
            Assert.False(Util.ContingenciaAutomatica.EntrarEmContingencia(""));

            using (var fora = new StandInHttp.PortaFechada())
            {
                Util.ContingenciaAutomatica.URL_LISTA_CODIGOS = fora.Url + "/api/Consultar/CodigosContingencia";
                Util.ContingenciaAutomatica.AtualizarListaCodigosContingencia();
            }
            Assert.False(Util.ContingenciaAutomatica.EntrarEmContingencia("539"));
            Assert.True(Util.ContingenciaAutomatica.EntrarEmContingencia("204"));
        }

        [Fact]
        public void NotaRejeitada_CodigoForaDaListaDeContingencia_EmitidaEmContingenciaAutomatica()
        {
            CodigosContingencia("105");
            var primeira = Pedido();
            Emitir(primeira);
            var repetida = Pedido();
            repetida.NFCe_NRO = primeira.NFCe_NRO;
            repetida.HoraVenda = primeira.HoraVenda;

            Assert.True(Impresso(() => Assert.Equal(DialogResult.OK, Enviar(repetida))), "no DANFE reached the queue");

            // 204 is not on the list: the sale went out in contingency, and the next sale goes out normally
            // (the send's task puts the setting back after the dialog has closed).
            for (int i = 0; i < 100 && MireriaConfig.NFCe_TipoEmissao != 1; i++) Thread.Sleep(100);
            Assert.Equal(9, repetida.NFCe_TipoEmissao);
            Assert.Equal('9', repetida.NFCe_Chave[34]);
            Assert.Equal(1, MireriaConfig.NFCe_TipoEmissao);
        }

        [Fact]
        public void Cancelamento_DeNotaAutorizada_Homologado_RepetidoDevolveARejeicao()
        {
            var pedido = Pedido();
            Emitir(pedido);
            var wrapper = new Wrapper(Empresa());

            Assert.Equal("Cancelamento realizado com sucesso", wrapper.CancelarNFCe(ref pedido));
            Assert.Equal("135", pedido.NFCe_cStat);
            Assert.Contains("110111", pedido.NFCe_XML_Cancelado);

            string repetido = wrapper.CancelarNFCe(ref pedido);
            Assert.NotEqual("Cancelamento realizado com sucesso", repetido);
            Assert.False(string.IsNullOrEmpty(repetido));
        }

        [Fact]
        public void Inutilizacao_DeFaixa_Homologada_FaixaRepetidaDevolveARejeicao()
        {
            var wrapper = new Wrapper(Empresa());
            RetBase resposta = null;
            int inicio = Interlocked.Add(ref numero, 10) - 5;

            Assert.Equal("Inutilização realizada com sucesso", wrapper.InutilizarFaixa(inicio, inicio + 3, 1, "Numeracao pulada por falha no sistema", ref resposta));
            Assert.Equal("102", resposta.CodigoSucesso);
            Assert.False(string.IsNullOrEmpty(wrapper.DataEventoInutilizacao));

            string repetida = wrapper.InutilizarFaixa(inicio, inicio + 3, 1, "Numeracao pulada por falha no sistema", ref resposta);
            Assert.False(resposta.Autorizado);
            Assert.Equal(resposta.ListaErros[0].Descricao, repetida);
        }

        [Fact]
        public void Reimpressao_DaNotaAutorizada_DanfeImpressa()
        {
            var pedido = Pedido();
            Emitir(pedido);
            pedido.NFCe_Status = StatusNFCe.Autorizado;
            pedido.NFCe_DigestValue = null;

            Assert.True(Impresso(() => Core.ReImprimirDanfePedido(pedido, Empresa())), "no DANFE reached the queue");
        }

        [Fact]
        public void EnvioDaNotaPorEmail_ChegaAoServidorSmtp_SemDestinoNadaEnviado()
        {
            using (var smtp = new SmtpSink.ServidorSmtp(0))
            {
                smtp.Start();
                MireriaConfig.Email_SMTP = "127.0.0.1";
                MireriaConfig.Email_ServidorPorta = smtp.Porta;
                MireriaConfig.Email_SSL = false;
                MireriaConfig.Email_Usuario = "caixa";
                MireriaConfig.Email_Senha = "senha";
                MireriaConfig.Email_Endereco = "caixa@empresa-teste.com.br";
                MireriaConfig.Email_Assunto = "NFC-e";
                var mail = new Util.Mail();

                Assert.False(mail.EnviarEmail(string.Empty, "Segue a NFC-e", "1001", new List<string>(), "EMPRESA TESTE"));
                // The note's XML goes as an attachment, a temporary file deleted after the send.
                var anexo = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") + "-nfce.xml");
                File.WriteAllText(anexo, "<NFe/>");
                Assert.True(mail.EnviarEmail("cliente@exemplo.com.br", "Segue a NFC-e", "1001", new List<string> { anexo }, "EMPRESA TESTE"));
                Assert.False(File.Exists(anexo));

                var mensagem = Assert.Single(smtp.Mensagens);
                Assert.Equal(new[] { "cliente@exemplo.com.br" }, mensagem.Para);
                Assert.Contains("caixa@empresa-teste.com.br", mensagem.De);
                Assert.Contains("Subject: NFC-e EMPRESA TESTE", mensagem.Dados);
                Assert.Contains("Segue a NFC-e", mensagem.Dados);
                Assert.Contains(Path.GetFileName(anexo), mensagem.Dados);
            }
        }

        [Fact]
        public void Destinatario_ClienteSemRazaoSocialOuSemCnpj_NotaGeradaComODocumentoDoPedido()
        {
            Core.Empresa = Empresa();
            MireriaConfig.NFCe_TipoAmbiente = 1;

            // A registered client with a CNPJ but no company name: the recipient goes without a name.
            var pedido = Pedido();
            pedido.Cliente = new Cliente { ID = 5, CNPJ = "11222333000181" };
            ReqNotaFiscal nota = Core.GerarDocumentoFiscal(ref pedido);
            Assert.Equal("11222333000181", nota.destinatario.CPF_CNPJ_IDEstrangeiro);
            Assert.Null(nota.destinatario.Nome_RazaoSocial);

            // The consumer client with a CNPJ typed on the order: the recipient gets that CNPJ.
            pedido = Pedido();
            pedido.Cliente = new Cliente { ID = 1, NomeFantasia = "CONSUMIDOR FINAL" };
            pedido.NFCe_Documento = "11222333000181";
            nota = Core.GerarDocumentoFiscal(ref pedido);
            Assert.Equal("11222333000181", nota.destinatario.CPF_CNPJ_IDEstrangeiro);
        }

        [Fact]
        public void NumeracaoNFCe_AvancaComONumeroEmitido_NaoRecuaNemSegueOutraSerie()
        {
            var controle = new ControleNFCeParametros(StringConexaoFactory.GetDefaultStringConnectionLocal());
            var parametros = controle.BuscarTodos();
            if (parametros.Count == 0) controle.Inserir(new NFCeParametros { NumeroBaseEmissao = 1 });
            var gerenciador = new GerenciadorNroNFCe();
            int base0 = gerenciador.GetNumero();
            MireriaConfig.NFCe_Numero = 1;

            gerenciador.SetProximoNumero(base0 + 10, 1);
            Assert.Equal(base0 + 10, gerenciador.GetNumero());

            // A number below the base and the configured next number does not move it; another series is not this counter.
            MireriaConfig.NFCe_Numero = base0 + 11;
            gerenciador.SetProximoNumero(base0 + 2, 1);
            Assert.Equal(base0 + 10, gerenciador.GetNumero());
            gerenciador.SetProximoNumero(base0 + 50, 2);
            Assert.Equal(base0 + 10, gerenciador.GetNumero());
            // The base never stays below the configured next number.
            MireriaConfig.NFCe_Numero = base0 + 30;
            gerenciador.SetProximoNumero(base0 + 11, 1);
            Assert.Equal(base0 + 30, gerenciador.GetNumero());
        }
    }
}
