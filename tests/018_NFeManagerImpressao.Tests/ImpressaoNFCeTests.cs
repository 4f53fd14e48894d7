using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Xml;
using Mireria.PrintManager;
using Mireria.PrintManager.Documentos;
using NFeManager.API.Controllers;
using NFeManager.Integracao.Models;
using NFeManager.Integracao.Models.Enums;
using Xunit;
using ZXing;

namespace NFeManager.Impressao.Tests
{
    // The DANFE NFC-e of notes that 019's NFeController sent to the SEFAZ stand-in (stubs/Sefaz), printed by
    // 018 through 034's Impressora on the CUPS queue "PDF" (cups-pdf, writing to ~/PDF) that .ci/run sets up.
    // Text on the page comes out as boxes under Mono's libgdiplus, so the page's QR code is read back and the
    // rest checked at the lines 018 handed to the printer.
    public class ImpressaoNFCeTests : IDisposable
    {
        private const string Fila = "PDF";
        private const string CNPJ = "12345678000195";
        private static readonly string Pasta = AppDomain.CurrentDomain.BaseDirectory;
        private static int numero = 800;
        private readonly Sefaz.SefazServer sefaz;
        private readonly string temp = Path.Combine(Path.GetTempPath(), "nfe018-" + Guid.NewGuid().ToString("N"));

        public ImpressaoNFCeTests()
        {
            // 039's backup service: nothing listens there, so the XML stays in its local queue.
            XmlAzureBackup.XmlAzureBackup.AZURE_SERVIDOR = "http://127.0.0.1:" + StandInHttp.Portas.Livre() + "/";
            sefaz = new Sefaz.SefazServer(StandInHttp.Portas.Livre());
            sefaz.Start();
            SefazUrlBase(sefaz.Url);
            using (var urls = new ConsultaUrlNfce.ServidorUrlsNfce(StandInHttp.Portas.Livre()))
            {
                urls.Start();
                Alrarel.ConsultaUrlNfce.Api.Consultar.UrlWebService = urls.Url;
                NFeManager.API.Controllers.NFeController.AtualizarUrlsNFCe();
            }
        }

        /// <summary>016's setting SefazUrlBase (its settings class is internal to 016).</summary>
        private static void SefazUrlBase(string url)
        {
            var tipo = typeof(CertificadoController).Assembly.GetType("NFeManager.API.My.MySettings");
            var padrao = tipo.GetProperty("Default", BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic).GetValue(null);
            tipo.GetProperty("SefazUrlBase").SetValue(padrao, url);
        }

        public void Dispose()
        {
            BackupXmlTimer.Parar();
            sefaz.Dispose();
            SefazUrlBase("");
            if (Directory.Exists(temp)) Directory.Delete(temp, true);
        }

        private NFeManager.Integracao.Controllers.NFeController Controlador() => new NFeManager.Integracao.Controllers.NFeController(new ConfigGlobais
        {
            Ambiente = enumTipoAmbientes.HOMOLOGACAO, UF = enumCodigoUFs.RS, CNPJ = CNPJ,
            Certificado = Path.Combine(Pasta, "Data", "teste-a1.pfx"), CertificadoSenha = "teste", CertificadoTipo = CertificadoController.CERTIFICADO_TYPE.FilePFX,
            PastaXMLReqResp = Path.Combine(temp, "Temp"), PastaXMLsAutorizadas = Path.Combine(temp, "Autorizados"), PastaXMLsDenegadas = Path.Combine(temp, "Denegadas"),
            PastaXMLsContingencias = Path.Combine(temp, "Contingencia")
        }, enumDocFiscal.NFCe, enumVersaoNFe.v4_00);

        private static Itens Item(string codigo, string descricao, decimal qtd, decimal preco) => new Itens
        {
            TipoItem_ProdutoOuServico = enumTipoItem.Produto, CodigoProdutoOuServico = codigo, DescricaoProdutoOuServico = descricao, NCM = "21069090", CFOP = 5102,
            UnidadeComercial = "UN", QuantidadeComercial = qtd, ValorUnitarioComercial = preco, ValorTotalBruto = qtd * preco,
            UnidadeTributavel = "UN", QuantidadeTributavel = qtd, ValorUnitarioTributavel = preco, ValorTotalTributos = 0,
            ICMS = new ImpostosICMS { Origem = enumImpostosICMSOrigem.Origem0, CST_CSOSN = enumImpostosICMSCST_CSOSN.Trib102 },
        };

        /// <summary>An NFC-e of two items (2 x 5.00 and 1 x 7.50) paid with 20.00 in cash.</summary>
        private static ReqNotaFiscal Nota() => new ReqNotaFiscal
        {
            NaturezaOperacao = "VENDA", Serie = 1, NumeroNF = (uint)Interlocked.Increment(ref numero), DataEmissao = DateTime.Now,
            TipoOperacao = enumTipoOperacao.Saida, IndicadorLocalDestino = enumLocalDestinoOperacao.Destino1, FinalidadeEmissao = enumFinalidadeEmissao.Finalidade1,
            IndicaConsumidorFinal = enumIndicaConsumidorFinal.Item1, IndicadorPresencaComprador = enumIndicadorPresencaComprador.Presenca1,
            CSC_Token = "000001", CSC_Guid = "CSC0000000000001", TotaisCalcularAutomaticamente = true,
            emitente = new Emitente { CPF_CNPJ = CNPJ, RazaoSocial = "EMPRESA TESTE", NomeFantasia = "PADARIA TESTE", Logradouro = "RUA A", Numero = "1", Bairro = "CENTRO",
                CodCidadeIBGE = "4314902", Cidade = "PORTO ALEGRE", UF = enumCodigoUFs.RS, CEP = "90000000", InscricaoEstadual = "0960000000", CodCRT = enumCRT.CRT1 },
            ProdutosOuServicos = new List<Itens> { Item("1", "CAFE", 2, 5.00m), Item("2", "PAO DE QUEIJO", 1, 7.50m) },
            FormaPagamento = new List<FormasPagamento> { new FormasPagamento { FormaPagamento = enumFormaPagamento.Item1, ValorPagamento = 20.00m, IndicadorPagamento = enumIndicadorFormaPagamento.IndicadorPagamento0 } },
            Transp = new Transporte { ModalidadeFrete = enumModalidadeFrete.Item9 },
        };

        // The lines ImpressaoNFCe built and handed to Impressora for its last DANFE.
        private static List<LinhaImpressao> Linhas(ImpressaoNFCe danfe) =>
            (List<LinhaImpressao>)typeof(ImpressaoNFCe).GetProperty("document", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(danfe);

        private static List<string> Textos(ImpressaoNFCe danfe) => Linhas(danfe).Select(l => (l.Texto ?? "").TrimEnd()).ToList();

        // The key as the DANFE shows it: 44 digits in groups of four.
        private static string Agrupada(string chave) => string.Join(" ", Enumerable.Range(0, 11).Select(i => chave.Substring(i * 4, 4)));

        // An element of the note's XML as 019 signed and sent it.
        private static string NoXml(RetEventos ret, string elemento) =>
            (ret.XmlRequisicao as XmlDocument ?? ret.XmlRequisicao.OwnerDocument).GetElementsByTagName(elemento)[0].InnerText;

        // Runs a print on the queue, waits for cups-pdf to write the job and returns the QR code read
        // back from the PDF's pages (pdftoppm, from poppler-utils as pdftotext for 021's tests).
        private static string NaFila(Action imprimir)
        {
            string saida = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF");
            var antes = Directory.Exists(saida) ? Directory.GetFiles(saida) : new string[0];
            imprimir();
            string novo = null;
            for (int i = 0; i < 100 && novo == null; i++, Thread.Sleep(200))
                novo = Directory.Exists(saida) ? Directory.GetFiles(saida).Except(antes).FirstOrDefault() : null;
            Assert.NotNull(novo);
            // cups-pdf writes the file while the job runs: wait until its length holds for a second.
            for (long tamanho = -1; tamanho != new FileInfo(novo).Length; Thread.Sleep(1000))
                tamanho = new FileInfo(novo).Length;
            string paginas = Path.Combine(Path.GetTempPath(), "danfe" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(paginas);
            try
            {
                Process.Start(new ProcessStartInfo("pdftoppm", "-r 300 -png \"" + novo + "\" \"" + Path.Combine(paginas, "p") + "\"") { UseShellExecute = false }).WaitForExit();
                foreach (string png in Directory.GetFiles(paginas))
                    using (var pagina = new Bitmap(png))
                    {
                        var lido = new BarcodeReader { Options = { TryHarder = true, PossibleFormats = new[] { BarcodeFormat.QR_CODE } } }.Decode(pagina);
                        if (lido != null) return lido.Text;
                    }
                return null;
            }
            finally
            {
                File.Delete(novo);
                Directory.Delete(paginas, true);
            }
        }

        [Fact]
        public void ImprimirDanfe_NotaAutorizada_DanfeComChaveItensTotaisEQrCode()
        {
            var nf = Nota();
            RetEventos ret = Controlador().EnviarNF(nf, true);
            Assert.True(ret.Autorizado, ret.CodigoSucesso + " " + ret.MensagemSucesso);
            var danfe = new ImpressaoNFCe(new Impressora(Fila, null, null));

            // libgdiplus now and then measures a line of 034's font hundreds of thousands of points high (README),
            // which can leave the QR code off the page: the DANFE is printed up to three times.
            string qrCode = null;
            for (int i = 0; i < 3 && qrCode == null; i++)
                qrCode = NaFila(() => danfe.ImprimirDanfe(nf, ret, (int)enumTipoAmbientes.HOMOLOGACAO));

            // The QR code on the page is the note's own (its key, environment and CSC hash).
            Assert.Equal(NoXml(ret, "qrCode"), qrCode);
            Assert.Contains("?p=" + ret.ChaveAcesso + "|2|2|1|", qrCode);
            List<string> linhas = Textos(danfe);
            Assert.Contains("PADARIA TESTE", linhas);
            Assert.Contains(Agrupada(ret.ChaveAcesso), linhas);
            Assert.Contains(NoXml(ret, "urlChave"), linhas);
            // In homologation the first item's description carries the notice.
            Assert.Contains("1 NOTA FISCAL EMITIDA EM AMBIENTE DE HOMOLOGACAO - SEM", linhas);
            Assert.Contains(linhas, l => l.TrimStart() == "2 UN X 5,000     10,00");
            Assert.Contains("2 PAO DE QUEIJO", linhas);
            Assert.Contains(linhas, l => l.TrimStart() == "1 UN X 7,500     7,50");
            Assert.Contains("Qtde. Total de Itens                                 2", linhas);
            Assert.Contains("Valor a Pagar R$                                 17,50", linhas);
            Assert.Contains("Dinheiro                                         20,00", linhas);
            Assert.Contains("Troco                                             2,50", linhas);
            // Beside the QR code: number, series and the authorization.
            string aoLado = Linhas(danfe).Single(l => !string.IsNullOrEmpty(l.QRCode)).Texto;
            Assert.Contains("NFC-e nº: " + nf.NumeroNF.ToString("000000000") + " Série: 001", aoLado);
            Assert.Contains("Protocolo de Autorização: " + ret.ProtocoloRetorno, aoLado);
            Assert.DoesNotContain("CONTINGÊNCIA", aoLado);
        }

        [Fact]
        public void GerarImpressaoDanfe_ContingenciaOffLine_PendenteDeAutorizacaoViaEstabelecimento()
        {
            var nf = Nota();
            nf.TipoEmissao = enumTipoEmissao.Emissao9;
            nf.ContingenciaDataEntrada = DateTime.Now;
            nf.ContingenciaJustificativa = "SEFAZ FORA DO AR NO MOMENTO DA VENDA";
            RetEventos ret = Controlador().EnviarNFContingenciaOffLine(nf);
            Assert.True(ret.Contingencia, string.Join("; ", ret.ListaErros?.ConvertAll(e => e.Descricao) ?? new List<string>()));
            var danfe = new ImpressaoNFCe(new Impressora(Fila, null, null));

            var dados = danfe.GerarImpressaoDanfe(nf, ret, (int)enumTipoAmbientes.HOMOLOGACAO, null, null, false);

            List<string> linhas = dados.dadosGerais.Select(l => (l.Texto ?? "").TrimEnd()).ToList();
            Assert.Equal(2, linhas.Count(l => l == "EMITIDA EM CONTINGÊNCIA"));
            Assert.Equal(2, linhas.Count(l => l == "Pendente de autorização"));
            Assert.Contains(linhas, l => l.EndsWith(" Via Estabelecimento"));
            Assert.DoesNotContain(linhas, l => l.StartsWith("Protocolo de Autorização"));
            // 54 columns: the spaced key goes on two lines.
            string chave = Agrupada(ret.ChaveAcesso);
            Assert.Contains(chave.Substring(0, 29), linhas);
            Assert.Contains(chave.Substring(30), linhas);
            // The contingency QR code (day, total and digest in the hash) is the one in the signed XML.
            Assert.Equal(NoXml(ret, "qrCode"), dados.dadosGerais.Single(l => !string.IsNullOrEmpty(l.QRCode)).QRCode);
        }
    }
}
