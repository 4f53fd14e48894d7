using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Security.Cryptography.Xml;
using System.Threading;
using System.Windows.Forms;
using System.Xml;
using Microsoft.ApplicationInsights.Extensibility;
using Mireria.Configuracao;
using Mireria.Configuracao.Enuns;
using Mireria.DataManager.Modelo;
using NFeManager.API.v1.Controllers;
using Xunit;

namespace Mireria.ApiFiscal.Tests
{
    // 002's jobs (NFC-e layout 3.10 on 017) against the SEFAZ stand-in (stubs/Sefaz) on 127.0.0.1, reached through
    // 017's setting SefazUrlBase, and the NFC-e time service stand-in (stubs/WsNFCe) through Webservice.UrlWebService.
    // Dados/teste.pfx (password 1234) is 017's test certificate. The state is MT, for which the send dialog skips
    // its https reachability test of the SEFAZ host.
    public class ApiFiscalTests : IDisposable
    {
        private const string CNPJ = "11222333000181";
        private static readonly string Pasta = AppDomain.CurrentDomain.BaseDirectory;
        private static readonly string Temp = Path.Combine(Path.GetTempPath(), "nfe002-" + Guid.NewGuid().ToString("N"));
        private static readonly string Certificado = Path.Combine(Pasta, "Dados", "teste.pfx");
        private static int numero = 100 + DateTime.Now.Second * 1000 + DateTime.Now.Minute * 60000;
        private readonly Sefaz.SefazServer sefaz;
        private readonly StandInHttp.PortaFechada telemetria = new StandInHttp.PortaFechada();

        /// <summary>The settings go to a mireria.xml of this run's own.</summary>
        static ApiFiscalTests()
        {
            if (System.Reflection.Assembly.GetEntryAssembly() == null)
                AppDomain.CurrentDomain.ExecuteAssembly(typeof(ApiFiscalTests).Assembly.Location);
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(Temp, "config"));
            ProvedorConfiguracao.PATH_COMPATIBILIDADEV1 = Path.Combine(Temp, "compartilhado", "mireria.xml");
        }

        public static void Main() { }

        public ApiFiscalTests()
        {
            // The telemetry ingestion (GalbeVan.Insights): nothing listens there.
            TelemetryConfiguration.Active.TelemetryChannel.EndpointAddress = telemetria.Url + "/v2/track";
            sefaz = new Sefaz.SefazServer(StandInHttp.Portas.Livre());
            sefaz.Start();
            NFeManager.API.v1.Controllers.My.MySettings.Default.SefazUrlBase = sefaz.Url;

            MireriaConfig.ServidorTipo = TipoServidor.MYSQL;
            MireriaConfig.BAR_TipoBanco = TipoServidor.MYSQL;
            MireriaConfig.Mobilidade_Servidor = "127.0.0.1";
            MireriaConfig.Mobilidade_ServidorDatabase = "mireria_test";
            MireriaConfig.Mobilidade_ServidorUsuario = "mireria";
            MireriaConfig.Mobilidade_ServidorSenha = "mireria";

            MireriaConfig.NFCe_IsCertificateCloud = true;
            MireriaConfig.NFCe_CertificadoArquivo = Certificado;
            MireriaConfig.NFCe_CertificadoSenha = "1234";
            MireriaConfig.NFCe_TipoAmbiente = 2;
            MireriaConfig.NFCe_TipoEmissao = 1;
            MireriaConfig.NFCe_UF = "MT";
            MireriaConfig.NFCe_CNPJ = CNPJ;
            MireriaConfig.NFCe_CSC = "CSC0000000000001";
            MireriaConfig.NFCe_OrdemCSC = "000001";
            MireriaConfig.NFCe_Serie = 1;
            MireriaConfig.NFCe_DiferencaHora = 0;
            MireriaConfig.NFCe_PastaCNPJ = Path.Combine(Temp, "xml");
            MireriaConfig.NFCe_PastaBackup = Path.Combine(Temp, "backup");
            MireriaConfig.NFCe_TestarConexaoInternet = false;
            MireriaConfig.NFCe_DanfeReduzido = false;
            MireriaConfig.NFCe_TipoEmissaoDANFE = NFCe_TipoEmissaoDANFE.SEM_IMPRESSAO;
            MireriaConfig.SAT_Ativado = false;
            MireriaConfig.Vendas_ImprimirCodigoBarra = false;
            MireriaConfig.NFCe_MotivoContigencia = "SEFAZ FORA DO AR NO MOMENTO DA VENDA";
            MireriaConfig.NFCe_DataHoraContigencia = string.Empty;
        }

        public void Dispose()
        {
            sefaz.Dispose();
            telemetria.Dispose();
            NFeManager.API.v1.Controllers.My.MySettings.Default.SefazUrlBase = "";
            MireriaConfig.NFCe_TipoEmissao = 1;
            MireriaConfig.NFCe_UF = "MT";
            MireriaConfig.PMLogo = string.Empty;
            Webservice.UrlSefazTeste = string.Empty;
        }

        private static Empresa Empresa() => new Empresa
        {
            CNPJ = CNPJ, RazaoSocial = "EMPRESA DE TESTE LTDA", Endereco = "RUA A", Numero = "1", Bairro = "CENTRO", Cidade = "CUIABA",
            CodigoCidade = 5103403, UF = "MT", CEP = "78000-000", IE = "130000019", Fone = "6533330000", RegimeTributario = 1
        };

        private static PedidoItem Item(int id, string descricao, decimal qtd, decimal preco) => new PedidoItem
        {
            MercadoriaID = id, DescricaoItem = descricao, NFCe_CFOPItem = 5102, Quantidade = qtd, Preco = preco, PrecoBruto = preco, SubTotal = qtd * preco, NFCe_ValorProd = qtd * preco,
            Mercadoria = new Mercadoria { ID = id, Descricao = descricao, NCM = "21069090", AliquotaCodigo = "01", Unidade = "UN", NFCe_CFOP = 5102, TipoPIS = 6 }
        };

        /// <summary>A sale of two items (2 x 5.00 and 1 x 7.50) paid in cash, with the next NFC-e number.</summary>
        private static Pedido Pedido() => new Pedido
        {
            NFCe_NRO = Interlocked.Increment(ref numero), NFCe_Serie = "1", NFCe_TipoEmissao = 1, DataVenda = DateTime.Today, HoraVenda = DateTime.Now,
            ValorProd = 17.50m, ValorTotal = 17.50m, Cliente = new Cliente { ID = 1, NomeFantasia = "CONSUMIDOR" },
            Itens = new List<PedidoItem> { Item(1, "CAFÉ", 2, 5.00m), Item(2, "PÃO DE QUEIJO", 1, 7.50m) },
            Pagamentos = new List<Pagamento> { new Pagamento { Descricao = "DINHEIRO", ValorPago = 17.50m, Tag = new FormaPagamento { Descricao = "DINHEIRO", NFCe_tPag = "01" } } }
        };

        private static List<string> Validar(XmlNode xml) =>
            XmlController.ValidarXml(xml, Path.Combine(Pasta, "NFE", "schemas", "NFe", "enviNFe_v3.10.xsd"));

        [Fact]
        public void FileCreator_EnvioAssinadoValidoComQRCode()
        {
            var pedido = Pedido();
            XmlNode envio = new FileCreator().CriarArquivoEnvio(pedido, Empresa());

            Assert.Empty(Validar(envio));
            var doc = new XmlDocument { PreserveWhitespace = true };
            doc.LoadXml(envio.OuterXml);
            var ns = new XmlNamespaceManager(doc.NameTable);
            ns.AddNamespace("n", "http://www.portalfiscal.inf.br/nfe");
            Assert.Equal("NFe" + pedido.NFCe_Chave, doc.SelectSingleNode("//n:infNFe/@Id", ns).Value);
            Assert.Equal("51", pedido.NFCe_Chave.Substring(0, 2));
            Assert.Equal(2, doc.SelectNodes("//n:det", ns).Count);
            Assert.Equal("PAO DE QUEIJO", doc.SelectSingleNode("//n:det[2]/n:prod/n:xProd", ns).InnerText);
            Assert.Equal("17.50", doc.SelectSingleNode("//n:ICMSTot/n:vNF", ns).InnerText);
            Assert.Contains("chNFe=" + pedido.NFCe_Chave, doc.SelectSingleNode("//n:infNFeSupl/n:qrCode", ns).InnerText);
            var assinatura = new SignedXml((XmlElement)doc.SelectSingleNode("//n:NFe", ns));
            assinatura.LoadXml((XmlElement)doc.GetElementsByTagName("Signature", "http://www.w3.org/2000/09/xmldsig#")[0]);
            Assert.True(assinatura.CheckSignature());
        }

        /// <summary>Sends the sale's 3.10 file through 017 and reads the result back as Wrapper.ConsultarNFCe does.</summary>
        private static void Emitir(Pedido pedido)
        {
            var wrapper = new Wrapper();
            XmlNode envio = new FileCreator().CriarArquivoEnvio(pedido, Empresa());
            Assert.Equal("103", wrapper.GetControllerApiNFCe().NFCe_Enviar(envio).cStat);
            Thread.Sleep(1000);
            wrapper.ConsultarNFCe(ref pedido);
            Assert.Equal("100", pedido.NFCe_cStat);
        }

        /// <summary>The first row of the number sequence table, made when the table is empty.</summary>
        private static void ParametrosNFCe(int numeroBase)
        {
            using (var conexao = new MySql.Data.MySqlClient.MySqlConnection("Server=127.0.0.1;Database=mireria_test;Uid=mireria;Pwd=mireria"))
            {
                conexao.Open();
                var comando = conexao.CreateCommand();
                comando.CommandText = "SELECT COUNT(*) FROM A_CAIXA_NFCE_PARAMETROS";
                if (Convert.ToInt32(comando.ExecuteScalar()) == 0)
                    comando.CommandText = "INSERT INTO A_CAIXA_NFCE_PARAMETROS (NumeroBaseEmissao) VALUES (@n)";
                else
                    comando.CommandText = "UPDATE A_CAIXA_NFCE_PARAMETROS SET NumeroBaseEmissao = @n ORDER BY ID LIMIT 1";
                comando.Parameters.AddWithValue("@n", numeroBase);
                comando.ExecuteNonQuery();
            }
        }

        /// <summary>
        /// The send dialog as the program opens it after a sale; returns when it closes. A message box it
        /// raises is answered with the button of the given result (Mono's message box names its buttons
        /// after the result); with none, no message box is expected.
        /// </summary>
        private static DialogResult Enviar(Pedido pedido, Empresa empresa = null, DialogResult resposta = DialogResult.None)
        {
            var perguntas = new List<string>();
            var abertas = Application.OpenForms.Cast<Form>().ToList();
            using (var relogio = new System.Threading.Timer(_ =>
            {
                foreach (Form janela in Application.OpenForms.Cast<Form>().ToList())
                {
                    var botao = janela.Controls.OfType<Button>().FirstOrDefault(b => resposta == DialogResult.None || b.DialogResult == resposta || b.Text.Replace("&", "") == resposta.ToString());
                    if (janela is FormIteracaoServico || abertas.Contains(janela) || botao == null || perguntas.Contains(janela.Text + janela.GetHashCode())) continue;
                    perguntas.Add(janela.Text + janela.GetHashCode());
                    janela.BeginInvoke(new MethodInvoker(botao.PerformClick));
                }
            }, null, 200, 200))
            using (var form = new FormIteracaoServico(pedido, empresa ?? Empresa(), null, "sessao-teste") { OcultarRejeicao = true })
            {
                var resultado = form.ShowDialog();
                Assert.True((resposta == DialogResult.None ? 0 : 1) == perguntas.Count, string.Join("; ", perguntas) + " " + pedido.NFCe_MsgErro);
                return resultado;
            }
        }

        [Fact]
        public void FormIteracaoServico_EnviaAutorizaGuardaXmlEAvancaNumero()
        {
            var pedido = Pedido();
            ParametrosNFCe(pedido.NFCe_NRO - 5);

            Assert.Equal(DialogResult.OK, Enviar(pedido));

            Assert.Equal("100", pedido.NFCe_cStat);
            Assert.EndsWith("_VERSAO_NFCE_3_10", pedido.NFCe_ProtocoloInterno);
            Assert.Equal(pedido.NFCe_NRO + 1, MireriaConfig.NFCe_Numero);
            Assert.Equal(pedido.NFCe_NRO + 1, new GerenciadorNroNFCe().GetNumero());
            var salvo = Directory.GetFiles(MireriaConfig.NFCe_PastaBackup, pedido.NFCe_Chave + "-procNFe.xml", SearchOption.AllDirectories);
            Assert.Single(salvo);
            Assert.Contains("<cStat>100</cStat>", File.ReadAllText(salvo[0]));
        }

        [Fact]
        public void FormIteracaoServico_NotaRepetidaRecusadaComMotivo()
        {
            var pedido = Pedido();
            ParametrosNFCe(pedido.NFCe_NRO - 5);
            Emitir(pedido);
            var repetido = Pedido();
            repetido.NFCe_NRO = pedido.NFCe_NRO;
            repetido.HoraVenda = pedido.HoraVenda;

            Assert.Equal(DialogResult.OK, Enviar(repetido));

            Assert.Equal("204", repetido.NFCe_cStat);
            Assert.Contains("Duplicidade", repetido.NFCe_MsgErro);
        }

        [Fact]
        public void FormIteracaoServico_SefazForaDoArEmiteEmContingencia()
        {
            // RS: the dialog first tries the SEFAZ host over https, here a closed port of this machine.
            using (var fechada = new StandInHttp.PortaFechada())
            {
                Webservice.UrlSefazTeste = "127.0.0.1:" + fechada.Porta;
                MireriaConfig.NFCe_UF = "RS";
                var empresa = Empresa();
                empresa.UF = "RS";
                empresa.CodigoCidade = 4314902;
                var pedido = Pedido();
                ParametrosNFCe(pedido.NFCe_NRO - 5);

                Assert.Equal(DialogResult.OK, Enviar(pedido, empresa, DialogResult.Yes));

                Assert.Equal("999", pedido.NFCe_cStat);
                Assert.Equal(9, pedido.NFCe_TipoEmissao);
                Assert.Equal(9, MireriaConfig.NFCe_TipoEmissao);
                Assert.Equal(pedido.NFCe_NRO + 1, new GerenciadorNroNFCe().GetNumero());
                var arquivo = Directory.GetFiles(MireriaConfig.NFCe_PastaCNPJ, pedido.NFCe_Chave + "-contNFe.xml", SearchOption.AllDirectories);
                Assert.Single(arquivo);
                string xml = File.ReadAllText(arquivo[0]);
                Assert.Contains("<tpEmis>9</tpEmis>", xml);
                Assert.Contains("<xJust>", xml);
                Assert.Equal("43", pedido.NFCe_Chave.Substring(0, 2));
                Assert.Equal("9", pedido.NFCe_Chave.Substring(34, 1));
            }
        }

        [Fact]
        public void Wrapper_CancelaNotaAutorizada()
        {
            var pedido = Pedido();
            Emitir(pedido);

            string msg = new Wrapper().CancelarNFCe(ref pedido);

            Assert.Equal("Cancelamento realizado com sucesso", msg);
            Assert.Equal("135", pedido.NFCe_cStat);
            Assert.Contains("<tpEvento>110111</tpEvento>", pedido.NFCe_XML);
            pedido.NFCe_cStat = null;
            new Wrapper().ConsultarNFCe(ref pedido);
            Assert.Equal("135", pedido.NFCe_cStat);
            Assert.True(pedido.cancelado);
        }

        [Fact]
        public void Wrapper_CancelamentoComProtocoloErradoRecusado()
        {
            var pedido = Pedido();
            Emitir(pedido);
            pedido.NFCe_Protocolo = "151000000000000";

            string msg = new Wrapper().CancelarNFCe(ref pedido);

            Assert.Contains("Protocolo de Autorização de Uso difere", msg);
            Assert.Equal("100", pedido.NFCe_cStat);
        }

        [Fact]
        public void Wrapper_InutilizaFaixaUmaVez()
        {
            int ini = Interlocked.Add(ref numero, 3) - 2;
            var wrapper = new Wrapper();

            Assert.Equal("Inutilização realizada com sucesso", wrapper.InutilizarFaixa(ini, ini + 2, 1, "Numeracao pulada por falha no sistema"));
            Assert.False(string.IsNullOrEmpty(wrapper.DataEventoInutilizacao));
            Assert.Contains("já está inutilizada", wrapper.InutilizarFaixa(ini + 1, ini + 1, 1, "Numeracao pulada por falha no sistema"));
            Assert.Equal(string.Empty, wrapper.DataEventoInutilizacao);
        }

        [Fact]
        public void Printer_DanfeEmImagem()
        {
            // Under Mono's libgdiplus a line of the DANFE's private font (034's Fonte/) now and then measures
            // hundreds of thousands of points high, the header's first line too, which pushes the text that
            // follows and the QR code off the pages (README); the test checks the job ran to its end and drew
            // the header, whose first part, the shop's logo (here a black one), has a fixed place.
            var pedido = Pedido();
            Emitir(pedido);
            using (var logo = new System.Drawing.Bitmap(270, 60))
            using (var png = new MemoryStream())
            {
                using (var desenho = System.Drawing.Graphics.FromImage(logo))
                    desenho.Clear(System.Drawing.Color.Black);
                logo.Save(png, System.Drawing.Imaging.ImageFormat.Png);
                MireriaConfig.PMLogo = Convert.ToBase64String(png.ToArray());
            }
            bool impresso = false;
            var printer = new Printer(pedido, Empresa(), true) { NaoImprimir = true };
            printer.EventoImpresso += () => impresso = true;

            printer.Imprimir();

            Assert.True(impresso);
            Assert.True(File.Exists(printer.CaminhoArquivo), printer.CaminhoArquivo);
            using (var imagem = new System.Drawing.Bitmap(printer.CaminhoArquivo))
            {
                Assert.Equal(600, imagem.Width);
                Assert.Contains(Enumerable.Range(0, 30), y => Enumerable.Range(0, imagem.Width).Any(x => imagem.GetPixel(x, y).R < 100));
            }
            File.Delete(printer.CaminhoArquivo);
        }

        [Fact]
        public void Printer_SemImpressoraConfiguradaLanca()
        {
            var pedido = Pedido();
            MireriaConfig.NFCe_Impressora = string.Empty;
            bool avisado = false;
            var printer = new Printer(pedido, Empresa(), true);
            printer.EventoImpresso += () => avisado = true;

            Assert.Throws<Exception>(() => printer.Imprimir());
            Assert.True(avisado);
        }

        [Fact]
        public void DocCreator_DanfeDaVendaEComprovanteDeCancelamento()
        {
            var pedido = Pedido();
            Emitir(pedido);

            var doc = new DocumentCreator.DocCreator(pedido, Empresa(), 48);
            doc.CreateDocument();
            var textos = string.Join("\n", doc.document.Select(l => l.Texto));
            Assert.Contains("PÃO DE QUEIJO", textos);
            Assert.Contains(doc.document, l => l.QRCode != null && l.QRCode.Contains("chNFe=" + pedido.NFCe_Chave));
            Assert.Null(doc.documentCartao);

            var canc = new DocumentCreator.DocCreator(pedido, Empresa(), 48);
            canc.CreateDocumentCancelamento();
            Assert.Contains(canc.document, l => l.Texto == "DADOS DA NFC-e DE CANCELAMENTO");
            MireriaConfig.NFCe_TipoEmissao = 9;
            var contingencia = new DocumentCreator.DocCreator(pedido, Empresa(), 48);
            contingencia.CreateDocumentCancelamento();
            Assert.Contains(contingencia.document, l => l.Texto == "DADOS DA NFC-e DE CANCELAMENTO");
        }

        [Fact]
        public void DocCreator_ComprovanteDeCancelamentoComEmpresaTituloDoSATEValoresDoQRCode()
        {
            var pedido = Pedido();
            Emitir(pedido);
            MireriaConfig.SAT_Ativado = true;

            var canc = new DocumentCreator.DocCreator(pedido, Empresa(), 48);
            canc.CreateDocumentCancelamento();

            Assert.Contains(canc.documentCabecalho, l => l.Texto.Contains("EMPRESA DE TESTE LTDA") && l.Texto.Contains("CNPJ:" + CNPJ) && l.Texto.Contains("IE: 130000019"));
            Assert.Contains(canc.document, l => l.Texto == "DADOS DO CUPOM FISCAL ELETRÔNICO DE CANCELAMENTO");
            Assert.Contains(canc.document, l => l.QRCode != null && l.QRCode.Contains("&vNF=17.50&vICMS=0.00&"));
        }

        [Fact]
        public void ImpressaoComCodigoDeBarrasEPagamentoLongos()
        {
            var pedido = Pedido();
            Emitir(pedido);
            MireriaConfig.Vendas_ImprimirCodigoBarra = true;
            pedido.Itens[0].CodigoBarras = "789123456789012345";
            pedido.Pagamentos[0].Descricao = "VALE ALIMENTACAO CONVENIO EMPRESA PARCEIRA";

            var doc = new DocumentCreator.DocCreator(pedido, Empresa(), 48);
            doc.CreateDocument();
            Assert.Contains(doc.document, l => l.Texto != null && l.Texto.Contains("VALE ALIMENTACAO CONVENIO EMPRESA PARCEIRA"));

            MireriaConfig.NFCe_DanfeReduzido = true;
            var printer = new Printer(pedido, Empresa(), true) { NaoImprimir = true };
            printer.Imprimir();
            File.Delete(printer.CaminhoArquivo);
        }

        [Fact]
        public void FileCreator_ProducaoComClienteSemNomeECartaoSemBandeira()
        {
            MireriaConfig.NFCe_TipoAmbiente = 1;
            var pedido = Pedido();
            pedido.Cliente = new Cliente { ID = 2, CNPJ = "529.982.247-25" };
            pedido.Pagamentos[0] = new Pagamento
            {
                Descricao = "CARTAO DE CREDITO", ValorPago = 17.50m, TpIntegra = 1, CNPJRedeAutorizadoraCartao = "01425787000104", NumeroDocumento = "123456",
                Tag = new FormaPagamento { Descricao = "CARTAO DE CREDITO", NFCe_tPag = "03" }
            };

            XmlNode envio = new FileCreator().CriarArquivoEnvio(pedido, Empresa());

            Assert.Empty(Validar(envio));
            Assert.Contains("<CPF>52998224725</CPF>", envio.OuterXml);
            Assert.Contains("<cAut>123456</cAut>", envio.OuterXml);
        }

        [Fact]
        public void URLCreator_ConsultaComHashDoCSC()
        {
            var creator = new URLCreator("51" + new string('1', 42), "2", "", "2026-12-15T10:00:00-04:00", "17.50", "0.00", "ZGlnZXN0", "000001", "CSC0000000000001");

            string url = creator.getURL();

            string parametros = url.Substring(0, url.IndexOf("&cHashQRCode="));
            Assert.DoesNotContain("cDest=", parametros);
            Assert.Contains("&dhEmi=" + BitConverter.ToString(System.Text.Encoding.UTF8.GetBytes("2026-12-15T10:00:00-04:00")).Replace("-", "").ToLower() + "&", parametros);
            using (var sha1 = System.Security.Cryptography.SHA1.Create())
            {
                string hash = BitConverter.ToString(sha1.ComputeHash(System.Text.Encoding.UTF8.GetBytes(parametros + "CSC0000000000001"))).Replace("-", "");
                Assert.EndsWith("&cHashQRCode=" + hash, url);
            }
            Assert.NotEqual(URLCreator.GetUrlByUF(25, true, 1), URLCreator.GetUrlByUF(25, true, 2));
        }

        [Fact]
        public void CertificadoInfo_ValidadeESenhaErrada()
        {
            MireriaConfig.NFCe_CertificadoInstalado = true;
            MireriaConfig.NFCe_X509CertificadoValidade = DateTime.Today.AddDays(10).AddHours(10);
            Assert.Equal(10, CertificadoInfo.GetValidadeDias());
            var cert = new System.Security.Cryptography.X509Certificates.X509Certificate2(Certificado, "1234");
            Assert.Equal(cert.GetExpirationDateString(), CertificadoInfo.GetValidade());

            MireriaConfig.NFCe_CertificadoInstalado = false;
            MireriaConfig.NFCe_CertificadoArquivo = Certificado;
            MireriaConfig.NFCe_CertificadoSenha = "errada";
            var erro = Assert.Throws<Exception>(() => CertificadoInfo.GetValidadeDias());
            Assert.Equal("Arquivo ou Senha do certificado inválidos", erro.Message);
        }

        [Fact]
        public void Webservice_ProducaoNoCearaUsaOHostDeProducao()
        {
            MireriaConfig.NFCe_TipoAmbiente = 1;
            MireriaConfig.NFCe_UF = "CE";
            Assert.Equal("nfce.sefaz.ce.gov.br", Webservice.GetUrlSefazTeste());
        }

        [Fact]
        public void Webservice_DataHoraDoEstadoEServicoFora()
        {
            using (var servico = new WsNFCe.ServidorWsNFCe(StandInHttp.Portas.Livre()))
            {
                servico.Start();
                Webservice.UrlWebService = servico.Url;
                DateTime hora = new Webservice().GetDataHora("MT");
                Assert.InRange((DateTime.UtcNow.AddHours(-4) - hora).TotalSeconds, -2, 5);
                Assert.ThrowsAny<System.ServiceModel.FaultException>(() => new Webservice().GetDataHora("XX"));
            }
            using (var fechada = new StandInHttp.PortaFechada())
            {
                Webservice.UrlWebService = fechada.Url + "/wsnfce.asmx";
                Assert.ThrowsAny<System.ServiceModel.CommunicationException>(() => new Webservice().GetDataHora("MT"));
            }
        }
    }
}
