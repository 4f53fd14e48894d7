using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using Mireria.PrintManager;
using Mireria.PrintManager.Documentos;
using SAT.Api.Controller;
using SAT.Api.Models;
using Xunit;
using ZXing;

namespace SAT.Impressao.Tests
{
    // ImpressaoSAT prints CF-e from 023's SATController (against stubs/SATDevice) through 034's Impressora
    // on the CUPS queue "PDF" (cups-pdf, writing to ~/PDF) that .ci/run sets up. Text on the page comes out
    // as boxes under Mono's libgdiplus, so the receipt is checked at its lines and the QR code read back.
    public class ImpressaoSATTests : IDisposable
    {
        const string Fila = "PDF";
        const string CODIGO = "00000000";
        const string CNPJ = "11222333000181";
        const string IE = "111111111111";
        const string ASSINATURA = "SGR-SAT SISTEMA DE GESTAO E RETAGUARDA DO SAT";

        private readonly string pasta;

        public ImpressaoSATTests()
        {
            // 039's backup service: nothing listens there, so the XML stays in its local queue.
            XmlAzureBackup.XmlAzureBackup.AZURE_SERVIDOR = "http://127.0.0.1:" + StandInHttp.Portas.Livre() + "/";
            pasta = Path.Combine(Path.GetTempPath(), "sat" + Guid.NewGuid().ToString("N"));
        }

        public void Dispose()
        {
            BackupXmlTimer.Parar();
            if (Directory.Exists(pasta)) Directory.Delete(pasta, true);
        }

        private SATController Sat() => new SATController(new SATReq(Enum_SAT_Fabricantes.EMULADOR, CODIGO, pasta));

        private SATResposta VendaDoisItens()
        {
            SATReqVenda venda = new SATReqVenda
            {
                AssinaturaAC = ASSINATURA,
                NumeroDoCaixa = 1,
                Emitente_CNPJ = CNPJ,
                Emitente_InscricaoEstadual = IE,
                Destinatario_CPF_CNPJ = "123.456.789-09",
                Destinatario_Nome = "José da Silva",
                Itens = new List<SATReqVenda_Itens>
                {
                    new SATReqVenda_Itens { ProdutoServico_Codigo = "1", ProdutoServico_Descricao = "Café expresso", ProdutoServico_CFOP = 5102,
                        ProdutoServico_UnidadeMedidaComercial = "UN", ProdutoServico_QuantidadeComercial = 2, ProdutoServico_ValorUnidadeComercial = 10.00M,
                        Produto_ICMS_CST_CSON = Enum_SAT_CST_CSOSN_ICMS.CST_102, ProdutoServico_PIS_CST = Enum_SAT_CST_PIS_COFINS.CST_49,
                        ProdutoServico_COFINS_CST = Enum_SAT_CST_PIS_COFINS.CST_49 },
                    new SATReqVenda_Itens { ProdutoServico_Codigo = "2", ProdutoServico_Descricao = "Pão de queijo", ProdutoServico_CFOP = 5102,
                        ProdutoServico_UnidadeMedidaComercial = "UN", ProdutoServico_QuantidadeComercial = 1, ProdutoServico_ValorUnidadeComercial = 5.50M,
                        ProdutoServico_Desconto = 0.50M, Produto_ICMS_CST_CSON = Enum_SAT_CST_CSOSN_ICMS.CST_102,
                        ProdutoServico_PIS_CST = Enum_SAT_CST_PIS_COFINS.CST_49, ProdutoServico_COFINS_CST = Enum_SAT_CST_PIS_COFINS.CST_49 },
                },
            };
            venda.Pagamentos.Add(new SATReqVenda_Pagamentos { MeioDePagamento = Enum_SAT_MeioPagamento.DINHEIRO, ValorPagamento = 30.00M });
            SATResposta r = Sat().RealizarVenda(venda);
            Assert.True(r.Sucesso, r.Mensagem);
            return r;
        }

        // The lines ImpressaoSAT built and handed to Impressora for its last receipt.
        private static List<LinhaImpressao> Linhas(ImpressaoSAT impressao) =>
            (List<LinhaImpressao>)typeof(ImpressaoSAT).GetProperty("document", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(impressao);

        private static List<string> Textos(ImpressaoSAT impressao) => Linhas(impressao).Select(l => (l.Texto ?? "").Trim()).ToList();

        // The key as the receipt shows it: 44 digits in groups of four.
        private static string Agrupada(string chave) =>
            string.Join(" ", Enumerable.Range(0, 11).Select(i => chave.Replace("CFe", "").Substring(i * 4, 4)));

        private static string QrCodeEsperado(SATResposta r)
        {
            var ide = r.Venda.RespostaCFe.infCFe.ide;
            return r.Venda.ChaveCFe.Replace("CFe", "") + "|" + ide.dEmi + ide.hEmi + "|25.00|12345678909|" + ide.assinaturaQRCODE;
        }

        // Runs a print on the queue and waits for cups-pdf to write the job, then removes it.
        private static void NaFila(Action imprimir)
        {
            string saida = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF");
            var antes = Directory.Exists(saida) ? Directory.GetFiles(saida) : new string[0];
            imprimir();
            string novo = null;
            for (int i = 0; i < 100 && novo == null; i++, Thread.Sleep(200))
                novo = Directory.Exists(saida) ? Directory.GetFiles(saida).Except(antes).FirstOrDefault() : null;
            Assert.NotNull(novo);
            Thread.Sleep(500);
            File.Delete(novo);
        }

        [Fact]
        public void SalvarImpressaoVenda_CupomComChaveEItens_QrCodeDoArquivoTrazAChave()
        {
            SATResposta r = VendaDoisItens();
            var impressao = new ImpressaoSAT(new Impressora(Fila, null, null));

            string arquivo = impressao.SalvarImpressaoVenda(r);

            List<string> linhas = Textos(impressao);
            Assert.Contains("Extrato nº " + r.Venda.RespostaCFe.infCFe.ide.nCFe, linhas);
            Assert.Contains("CUPOM FISCAL ELETRÔNICO - SAT", linhas);
            Assert.Contains("CPF/CNPJ do Consumidor: 12345678909", linhas);
            // 36 columns by default when saving: the short item header.
            Assert.Contains("# |COD|DESC|QTD|UN |V UN|V TR|V ITEM", linhas);
            Assert.Contains("1 1 Cafe expresso", linhas);
            Assert.Contains("2,0000 UN X 10,000 (0,00)     20,00", linhas);
            Assert.Contains("2 2 Pao de queijo", linhas);
            Assert.Contains("1,0000 UN X 5,500 (0,00)     5,50", linhas);
            Assert.Contains(linhas, l => l.StartsWith("desconto sobre item") && l.EndsWith("-0,50"));
            Assert.Contains("TOTAL R$:           25.00", linhas);
            Assert.Contains(linhas, l => l.StartsWith("Dinheiro:") && l.EndsWith("30,00"));
            Assert.Contains(linhas, l => l.StartsWith("Troco R$ :") && l.EndsWith("5,00"));
            Assert.Contains(Agrupada(r.Venda.ChaveCFe), linhas);

            Assert.True(File.Exists(arquivo));
            using (var pagina = new Bitmap(arquivo))
                Assert.Equal(QrCodeEsperado(r), new BarcodeReader { Options = { TryHarder = true, PossibleFormats = new[] { BarcodeFormat.QR_CODE } } }.Decode(pagina)?.Text);
            File.Delete(arquivo);
        }

        [Fact]
        public void SalvarImpressaoVenda_CulturaComPontoDecimal_ValoresSaemComVirgula()
        {
            SATResposta r = VendaDoisItens();
            var impressao = new ImpressaoSAT(new Impressora(Fila, null, null));
            CultureInfo cultura = Thread.CurrentThread.CurrentCulture;
            Thread.CurrentThread.CurrentCulture = new CultureInfo("en-US");
            try
            {
                File.Delete(impressao.SalvarImpressaoVenda(r));
            }
            finally
            {
                Thread.CurrentThread.CurrentCulture = cultura;
            }

            List<string> linhas = Textos(impressao);
            Assert.Contains("2,0000 UN X 10,000 (0,00)     20,00", linhas);
            Assert.Contains(linhas, l => l.StartsWith("Troco R$ :") && l.EndsWith(" 5,00"));
        }

        [Fact]
        public void ImprimirVenda_DoXmlComoMFe_CupomCompletoNaFila()
        {
            SATResposta r = VendaDoisItens();
            var impressao = new ImpressaoSAT(new Impressora(Fila, null, null));

            NaFila(() => impressao.ImprimirVenda(r.Venda.RespostaXML, Enum_SAT_TipoSAT.MFE_CE));

            List<string> linhas = Textos(impressao);
            Assert.Contains("CUPOM FISCAL ELETRÔNICO - MFE", linhas);
            Assert.Contains("MFE Nº " + r.Venda.NumeroSerieSAT, linhas);
            // The printer's width (54 columns): the medium item header.
            Assert.Contains("# |COD| DESC |QTD |UN |VL UN R$|(VL TR R$)*|VL ITEM R$", linhas);
            Assert.Contains("1 1 Cafe expresso", linhas);
            Assert.Contains("2 2 Pao de queijo", linhas);
            Assert.Contains(Agrupada(r.Venda.ChaveCFe), linhas);
            Assert.Equal(QrCodeEsperado(r), Linhas(impressao).Single(l => !string.IsNullOrEmpty(l.QRCode)).QRCode);
            Assert.Contains("\"Sua Nota Tem Valor\"", string.Concat(Linhas(impressao).Select(l => l.Texto)));
        }

        [Fact]
        public void ImprimirVenda_TesteFimAFim_CupomMarcadoComoTeste()
        {
            SATResposta r = Sat().TesteFimAFim(ASSINATURA, CNPJ, IE);
            Assert.True(r.Sucesso, r.Mensagem);
            var impressao = new ImpressaoSAT(new Impressora(Fila, null, null));

            NaFila(() => impressao.ImprimirVenda(r));

            List<string> linhas = Textos(impressao);
            Assert.Contains("Extrato nº 000000", linhas);
            Assert.Contains("=  T E S T E  =", linhas);
            Assert.Contains(new string('>', 54), linhas);
            Assert.Contains(Agrupada(r.TesteFimAFim.ChaveCFe), linhas);
        }

        [Fact]
        public void ImprimirVendaResumida_ChaveETotalSemItens()
        {
            SATResposta r = VendaDoisItens();
            var impressao = new ImpressaoSAT(new Impressora(Fila, null, null));

            NaFila(() => impressao.ImprimirVendaResumida(r));

            List<string> linhas = Textos(impressao);
            Assert.Contains("TOTAL R$:           25.00", linhas);
            Assert.Contains(Agrupada(r.Venda.ChaveCFe), linhas);
            Assert.Equal(QrCodeEsperado(r), Linhas(impressao).Single(l => !string.IsNullOrEmpty(l.QRCode)).QRCode);
            Assert.DoesNotContain("1 1 Cafe expresso", linhas);
            Assert.DoesNotContain(linhas, l => l.StartsWith("Troco"));
        }

        [Fact]
        public void ImprimirCancelamento_ChavesDoCupomCanceladoEDoCancelamento()
        {
            SATController sat = Sat();
            SATResposta venda = VendaDoisItens();
            SATResposta r = sat.RealizarCancelamento(new SATReqCancVenda { AssinaturaAC = ASSINATURA, NumeroDoCaixa = 1, Chave_CFe = venda.Venda.ChaveCFe });
            Assert.True(r.Sucesso, r.Mensagem);
            var impressao = new ImpressaoSAT(new Impressora(Fila, null, null));

            NaFila(() => impressao.ImprimirCancelamento(r));

            List<string> linhas = Textos(impressao);
            string chaveCancelamento = r.Cancelamento.RespostaCFe.infCFe.Id;
            Assert.Contains("CANCELAMENTO", linhas);
            Assert.Contains("TOTAL R$ 25,00", linhas);
            Assert.Contains(Agrupada(venda.Venda.ChaveCFe), linhas);
            Assert.Contains(Agrupada(chaveCancelamento), linhas);
            Assert.Equal(new[] { venda.Venda.ChaveCFe.Replace("CFe", ""), chaveCancelamento.Replace("CFe", "") },
                Linhas(impressao).Where(l => !string.IsNullOrEmpty(l.QRCode)).Select(l => l.QRCode.Split('|')[0]));
        }
    }
}
