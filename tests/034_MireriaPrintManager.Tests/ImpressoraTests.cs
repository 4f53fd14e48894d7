using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Threading;
using Mireria.PrintManager.Documentos;
using Mireria.PrintManager.Enums;
using Mireria.PrintManager.Impressoras.Modelos;
using Xunit;
using ZXing;

namespace Mireria.PrintManager.Tests
{
    // The Spooler prints through System.Drawing to a CUPS queue by name: these tests need the queue
    // "PDF" (cups-pdf, writing its PDFs to ~/PDF) that .ci/run sets up. Under Mono the text drawn with
    // the private font comes out as boxes (libgdiplus with pango), so the codes are what is read back.
    public class ImpressoraTests
    {
        private const string Fila = "PDF";
        private const string Chave = "35230112345678000195590000000000011234567890";
        private const string QrCode = Chave + "|20230101120000|10.00||assinatura";

        private static List<LinhaImpressao> Cupom() => new List<LinhaImpressao>
        {
            new LinhaImpressao { Texto = "CUPOM FISCAL ELETRÔNICO - SAT", Alinhamento = TipoAlinhamento.Centralizado },
            new LinhaImpressao { Texto = "TOTAL R$: 10,00", Alinhamento = TipoAlinhamento.Direita },
            new LinhaImpressao { BarCode = Chave },
            new LinhaImpressao { QRCode = QrCode },
        };

        [Fact]
        public void SalvarArquivo_GuardaCupomComCodigoDeBarrasEQrCode()
        {
            string arquivo = new Impressora(Fila, null, null).SalvarArquivoPDF(Cupom(), new List<LinhaCabecalho> { new LinhaCabecalho { Texto = "LOJA EXEMPLO" } });

            Assert.True(File.Exists(arquivo));
            using (var pagina = new Bitmap(arquivo))
            {
                Assert.Equal(Chave, Ler(pagina, BarcodeFormat.CODE_128));
                Assert.Equal(QrCode, Ler(pagina, BarcodeFormat.QR_CODE));
            }
            File.Delete(arquivo);
        }

        private static string Ler(Bitmap paginas, BarcodeFormat formato) =>
            new BarcodeReader { Options = { TryHarder = true, PossibleFormats = new[] { formato } } }.Decode(paginas)?.Text;

        [Fact]
        public void Imprimir_NaFilaPorNome_GeraTrabalho()
        {
            string pasta = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF");
            var antes = Directory.Exists(pasta) ? Directory.GetFiles(pasta) : new string[0];

            new Impressora(Fila, null, null).Imprimir(Cupom(), null);

            string novo = null;
            for (int i = 0; i < 100 && novo == null; i++, Thread.Sleep(200))
                novo = Directory.Exists(pasta) ? Directory.GetFiles(pasta).Except(antes).FirstOrDefault() : null;
            Assert.NotNull(novo);
            Thread.Sleep(500);
            Assert.StartsWith("%PDF", File.ReadAllText(novo).Substring(0, 4));
            File.Delete(novo);
        }

        [Fact]
        public void Imprimir_ImpressoraInexistente_Falha()
        {
            var impressora = new Impressora("ImpressoraInexistente", null, null);

            Assert.ThrowsAny<Exception>(() => impressora.Imprimir(Cupom(), null));
        }

        [Fact]
        public void AcionarGaveta_EnviaComandoEscPos()
        {
            string destino = Path.Combine(Path.GetTempPath(), "gaveta-" + Guid.NewGuid().ToString("N") + ".bin");
            try
            {
                new Spooler { NomeImpressora = destino }.AcionarGaveta();

                Assert.Equal(new byte[] { 27, 112, 0, 10, 10 }, File.ReadAllBytes(destino).Take(5).ToArray());
            }
            finally { File.Delete(destino); }
        }
    }
}
