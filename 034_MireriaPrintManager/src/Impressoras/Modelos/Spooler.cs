/*
 * Prints receipts through the Windows print spooler by drawing each item with System.Drawing on a
 * PrintDocument. Each Imprimir overload ends in the one that takes line and header lists. That
 * overload flattens its input into mListaConteudoImpressao, a flat list of text, barcode, QR code
 * and image items, and then starts the job. PrintPageHandler draws from that list one page at a
 * time, using mLinhaConteudoImpressa to resume where the previous page stopped.
 * EndPrintPageHandler resets that index and raises OnImpressaoFinalizada, so both fields are
 * shared state across the pages of one job.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Printing;
using System.IO;
using System.Reflection;
using System.Text;
using System.Drawing.Text;
using Mireria.PrintManager.Documentos;
using Mireria.PrintManager.Impressoras.Interface;
using System.Runtime.InteropServices;
using Mireria.PrintManager.Util;
using System.Windows.Forms;
using System.Security.Principal;
using Mireria.PrintManager.Enums;
using ThoughtWorks.QRCode.Codec;
using BarcodeLib;

namespace Mireria.PrintManager.Impressoras.Modelos
{
    public static class StringExtensions
    {
        /// <summary>
        /// Returns at most maxLength leading characters, for example "c}&lt;QRCode&gt;" with 2
        /// gives "c}".
        /// </summary>
        public static string Left(this string value, int maxLength)
        {
            // Null and empty strings come back unchanged instead of throwing.
            if (string.IsNullOrEmpty(value)) return value;
            // A negative length counts as its absolute value; int.MinValue makes Math.Abs throw
            // OverflowException.
            maxLength = Math.Abs(maxLength);
            return (value.Length <= maxLength ?
                   value :
                   value.Substring(0, maxLength)
                   );
        }
    }
    class Spooler : IImpressora
    {
        /// <summary>
        /// Set per job from the ImprimirLogo argument; when it is true, PrintPageHandler only
        /// writes a console message.
        /// </summary>
        private bool mImprimirLogo = false;

        public String NomeImpressora
        {
            get;
            set;
        }

        public Enums.Fabricante Fabricante
        {
            get;
            set;
        }

        public String PortaIP
        {
            get;
            set;
        }

        public String Modelo
        {
            get;
            set;
        }

        public int QuantidadeCaracteresImprimiveis
        {
            get
            {
                // Fixed at 54 characters whatever printer or model is configured.
                return 54;
            }
        }

        /// <summary>
        /// Sends the drawer command as raw bytes through RawPrinterHelper, outside the
        /// PrintDocument path used for printing.
        /// </summary>
        public void AcionarGaveta()
        {
            IntPtr intpBytes;
            int intSizeByte;

            int[] bytes = new int[] { 27, 112, 0, 10, 10 }; // ESC/POS, abre gaveta de moedas
            // Each int becomes one char, so the ANSI conversion below yields these same byte
            // values, all under 128.
            string comando = new string(Array.ConvertAll(bytes, b => (char)b));
            // The string length plus the null terminator, scaled by the widest ANSI character:
            // five chars with a maximum DBCS size of 1 give 6 bytes.
            intSizeByte = (comando.Length + 1) * Marshal.SystemMaxDBCSCharSize;
            intpBytes = Marshal.StringToCoTaskMemAnsi(comando);

            RawPrinterHelper.SendBytesToPrinter(NomeImpressora, intpBytes, intSizeByte);
        }

        public bool CarregarLogoMarca(String caminhoImagem)
        {
            // Not supported by this printer type; callers get NotSupportedException.
            throw new NotSupportedException();
        }

        public void Imprimir(List<LinhaImpressao> Documento, bool ImprimirLogo = false)
        {
            // A null header list means only the document lines are printed.
            Imprimir(Documento, null, ImprimirLogo);
        }

        /// <summary>
        /// Index of the next item of mListaConteudoImpressao to draw; it persists across PrintPage
        /// calls of one job and is reset in EndPrintPageHandler.
        /// </summary>
        private int mLinhaConteudoImpressa = 0;

        /// <summary>
        /// Converts headers and lines into the flat item list, then prints it synchronously; a null
        /// Documento throws when the loop starts.
        /// </summary>
        public void Imprimir(List<LinhaImpressao> Documento, List<LinhaCabecalho> Cabecalho, bool ImprimirLogo = false)
        {
            mImprimirLogo = ImprimirLogo;
            mListaConteudoImpressao = null;
            // Each call replaces the list, so items from an earlier job are never printed again.
            mListaConteudoImpressao = new List<ConteudoImpressao>();
            if (Cabecalho != null)
            {
                // Only Texto and Alinhamento are copied from a header, and headers always come
                // before document items.
                foreach (LinhaCabecalho linhaCabecalho in Cabecalho)
                {
                    ConteudoImpressao conteudoImpressaoLinha = new ConteudoImpressao();
                    conteudoImpressaoLinha.Tipo = ConteudoImpressaoTipo.Texto;
                    conteudoImpressaoLinha.Texto = linhaCabecalho.Texto;
                    conteudoImpressaoLinha.Alinhamento = (int)linhaCabecalho.Alinhamento;
                    mListaConteudoImpressao.Add(conteudoImpressaoLinha);
                }
            }
            // For each line, items are added in a fixed order: marked-up or plain text, then QR
            // code, barcode and image.
            foreach (LinhaImpressao linhaImpressao in Documento)
            {
                if (String.IsNullOrEmpty(linhaImpressao.Texto))
                {
                    // Writes back into the caller's line object, so a null Texto becomes empty
                    // there too.
                    linhaImpressao.Texto = String.Empty;
                }
                // Text holding the {c} marker is parsed into several items, and clearing it keeps
                // the raw marked-up text from also being added below.
                if (linhaImpressao.Texto.Contains("{c}"))
                {
                    mListaConteudoImpressao.AddRange(GetListaConteudo(linhaImpressao.Texto));
                    linhaImpressao.Texto = String.Empty;
                }
                if (!String.IsNullOrEmpty(linhaImpressao.Texto))
                {
                    ConteudoImpressao conteudoImpressaoLinha = new ConteudoImpressao();
                    conteudoImpressaoLinha.Tipo = ConteudoImpressaoTipo.Texto;
                    conteudoImpressaoLinha.Texto = linhaImpressao.Texto;
                    // The enum value is stored as its integer, which PrintPageHandler compares
                    // against the TipoAlinhamento casts.
                    conteudoImpressaoLinha.Alinhamento = (int)linhaImpressao.Alinhamento;
                    mListaConteudoImpressao.Add(conteudoImpressaoLinha);
                }
                if (!String.IsNullOrEmpty(linhaImpressao.QRCode))
                {
                    ConteudoImpressao conteudoImpressaoLinha = new ConteudoImpressao();
                    conteudoImpressaoLinha.Tipo = ConteudoImpressaoTipo.QRCode;
                    conteudoImpressaoLinha.Texto = linhaImpressao.QRCode;
                    conteudoImpressaoLinha.Alinhamento = (int)linhaImpressao.Alinhamento;
                    mListaConteudoImpressao.Add(conteudoImpressaoLinha);
                }
                if (!String.IsNullOrEmpty(linhaImpressao.BarCode))
                {
                    ConteudoImpressao conteudoImpressaoLinha = new ConteudoImpressao();
                    conteudoImpressaoLinha.Tipo = ConteudoImpressaoTipo.Codigo;
                    conteudoImpressaoLinha.Texto = linhaImpressao.BarCode;
                    conteudoImpressaoLinha.Alinhamento = (int)linhaImpressao.Alinhamento;
                    mListaConteudoImpressao.Add(conteudoImpressaoLinha);
                }
                if (linhaImpressao.Imagem != null)
                {
                    ConteudoImpressao conteudoImpressaoLinha = new ConteudoImpressao();
                    conteudoImpressaoLinha.Tipo = ConteudoImpressaoTipo.Imagem;
                    conteudoImpressaoLinha.Imagem = linhaImpressao.Imagem;
                    conteudoImpressaoLinha.Alinhamento = (int)linhaImpressao.Alinhamento;
                    mListaConteudoImpressao.Add(conteudoImpressaoLinha);
                }
            }

            // Impersonating IntPtr.Zero reverts to the process identity for the print call. The
            // returned context is undone once printing ends.
            WindowsImpersonationContext w = WindowsIdentity.Impersonate(IntPtr.Zero);
            // StandardPrintController prints without a progress dialog unless
            // ConfigurarCriarArquivo replaces it.
            PrintDocument prn = new PrintDocument();
            StandardPrintController standardPrintController = new StandardPrintController();
            prn.PrintController = standardPrintController;
            prn.PrinterSettings.PrinterName = NomeImpressora;
            // Zero margins make MarginBounds cover the whole page, which PrintPageHandler uses as
            // its height limit.
            prn.DefaultPageSettings.Margins = new Margins(0, 0, 0, 0);

            // Handlers are attached to a fresh PrintDocument each call, so they never accumulate
            // across jobs.
            prn.EndPrint += new PrintEventHandler(EndPrintPageHandler);
            prn.PrintPage += new PrintPageEventHandler(PrintPageHandler);

            // Runs after the defaults above so that it can replace the controller and paper size.
            if (SalvarArquivo) ConfigurarCriarArquivo(prn);

            try
            {
                // Print raises PrintPage repeatedly while HasMorePages is true, then raises
                // EndPrint.
                prn.Print();
            }
            finally
            {
                w.Undo();
            }
        }

        /// <summary>
        /// Draws items from mLinhaConteudoImpressa down the page, and stops early with HasMorePages
        /// when the next item would pass printHeight.
        /// </summary>
        void PrintPageHandler(object sender, PrintPageEventArgs args)
        {
            Uri u = new Uri(Assembly.GetExecutingAssembly().Location);
            // Fonts are loaded from a "Fonte" folder next to the executing assembly, on every
            // page.
            string basepath = Path.GetDirectoryName(u.LocalPath.ToString());
            PrivateFontCollection pc = new PrivateFontCollection();
            pc.AddFontFile(Path.Combine(basepath, "Fonte", "mplus-1m-medium.ttf"));
            // Text uses the family from the first font file at 7 points.
            Font fonte = new Font(pc.Families[0], 7);
            pc.AddFontFile(Path.Combine(basepath, "Fonte", "Code128m.ttf"));

            int Y = 0;
            // In hundredths of an inch, the unit that the checks below compare Y against.
            int printHeight = args.MarginBounds.Height;

            if (mImprimirLogo)
            {
                Console.WriteLine("Logo será adicionada diretamente no Conteúdo da Impressão");
            }
            // Starts where the previous page stopped; on the first page the index is 0.
            for (int i = mLinhaConteudoImpressa; i <= (mListaConteudoImpressao.Count - 1); i++)
            {
                switch (mListaConteudoImpressao[i].Tipo)
                {
                    case ConteudoImpressaoTipo.Codigo:
                        try
                        {
                            // Each kind reserves a fixed space before drawing: barcode 40, text
                            // 15, QR code and image 160. Returning without incrementing the index
                            // makes the next page retry this item at Y 0.
                            if ((Y + 40) > printHeight)
                            {
                                args.HasMorePages = true;
                                return;
                            }
                            int _width = 280;
                            if (mListaConteudoImpressao[i].Texto.Length > 5)
                            {
                                _width = 280;
                            }
                            else
                            {
                                // Short values get a narrower bar: "12345" has 5 characters and
                                // gets 110, while "123456" gets 280, always 40 high.
                                _width = 110;
                            }
                            Image codigoBarras = BarcodeLib.Barcode.DoEncode(BarcodeLib.TYPE.CODE128, mListaConteudoImpressao[i].Texto, false, _width, 40);
                            // Barcodes are always drawn at x 0 whatever the alignment.
                            args.Graphics.DrawImage(codigoBarras, new PointF(0, Y));
                            Y += codigoBarras.Height + 5;
                        }
                        catch(Exception ex)
                        {
                            Console.WriteLine(ex.Message);
                        }
                        break;
                    case ConteudoImpressaoTipo.Texto:
                        // For example, with printHeight 1100 and Y 1090, 1105 exceeds the limit,
                        // so this text opens the next page.
                        if ((Y + 15) > printHeight)
                        {
                            args.HasMorePages = true;
                            return;
                        }
                        // Text is always bold at x 0; alignment is not applied to it.
                        args.Graphics.DrawString(mListaConteudoImpressao[i].Texto, new System.Drawing.Font(fonte, FontStyle.Bold), Brushes.Black, new Point(0, Y));
                        // Advances by the measured height of the drawn string, so multi-line text
                        // moves Y further.
                        Y += (int)args.Graphics.MeasureString(mListaConteudoImpressao[i].Texto, new Font(fonte, FontStyle.Bold)).Height;
                        break;
                    case ConteudoImpressaoTipo.QRCode:
                        try
                        {
                            if ((Y + 160) > printHeight)
                            {
                                args.HasMorePages = true;
                                return;
                            }
                            QRCodeEncoder qrCodeEncoder = new QRCodeEncoder();
                            int scale = 2;
                            // Version 15 gives 77 modules per side, drawn 2 pixels per module,
                            // with the lowest error correction.
                            int version = 15;
                            //The version of the QR code to be encoded (1-40) must be between 1 and 40.
                            //Controls the size of the code. Must be between 1 and 40.
                            qrCodeEncoder.QRCodeEncodeMode = QRCodeEncoder.ENCODE_MODE.BYTE;
                            qrCodeEncoder.QRCodeScale = scale; //pixel
                            qrCodeEncoder.QRCodeVersion = version;
                            qrCodeEncoder.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.L;

                            // Data too long for this fixed version fails in Encode and is caught
                            // below.
                            Image qrCode = (qrCodeEncoder.Encode(mListaConteudoImpressao[i].Texto));
                            // ESQUERDA and PADRAO place the code at x 5; every other value,
                            // including DIREITA, CENTRALIZADO and Ignorar, places it at x 60.
                            if (mListaConteudoImpressao[i].Alinhamento == (int)TipoAlinhamento.ESQUERDA || mListaConteudoImpressao[i].Alinhamento == (int)TipoAlinhamento.PADRAO)
                                args.Graphics.DrawImage(qrCode, new PointF(5, Y));
                            else
                                args.Graphics.DrawImage(qrCode, new PointF(60, Y));
                            Y += (qrCode.Height) + 10;
                        }
                        catch (Exception ex)
                        {
                            System.Console.WriteLine(ex.Message);
                        }
                        break;
                    case ConteudoImpressaoTipo.Imagem:
                        try
                        {
                            // The 160 reserve is checked whatever the image's real height.
                            if ((Y + 160) > printHeight)
                            {
                                args.HasMorePages = true;
                                return;
                            }
                            if (mListaConteudoImpressao[i].Alinhamento == (int)TipoAlinhamento.ESQUERDA || mListaConteudoImpressao[i].Alinhamento == (int)TipoAlinhamento.PADRAO)
                                args.Graphics.DrawImage(mListaConteudoImpressao[i].Imagem, new PointF(5, Y));
                            else
                                args.Graphics.DrawImage(mListaConteudoImpressao[i].Imagem, new PointF(60, Y));
                            // Advances by the image's pixel height plus a 10 gap.
                            Y += (mListaConteudoImpressao[i].Imagem.Height) + 10;
                        }
                        catch(Exception ex)
                        {
                            Console.WriteLine(ex.Message);
                        }
                        break;
                }

                // Also runs after a caught exception, so failed items are dropped rather than
                // retried.
                mLinhaConteudoImpressa++;
            }
            // The fonts drawn above live only as long as their collection.
            GC.KeepAlive(pc);
        }

        /// <summary>
        /// Runs once per job after the last page, so the next job starts from the first item.
        /// </summary>
        void EndPrintPageHandler(object sender, PrintEventArgs e)
        {
            mLinhaConteudoImpressa = 0;

            if (OnImpressaoFinalizada != null)
            {
                OnImpressaoFinalizada();
            }
        }

        /// <summary>
        /// Rebuilt by each Imprimir call and read by PrintPageHandler page by page.
        /// </summary>
        private List<ConteudoImpressao> mListaConteudoImpressao;

        /// <summary>
        /// Splits text on "{c}" into items. A segment starting with "c}" carries a code between
        /// &lt; and &gt;, and any text after &gt; becomes a text item. For example,
        /// "abc{c}c}&lt;QRCode123&gt;def" yields text "abc", QR code "123" and text "def". Parsed
        /// items keep alignment 0.
        /// </summary>
        private List<ConteudoImpressao> GetListaConteudo(String textoImprimir, Boolean imprimirCodigoBarras = true)
        {
            List<ConteudoImpressao> listaConteudo = new List<ConteudoImpressao>();
            ConteudoImpressao novoConteudo = new ConteudoImpressao();
            // Splitting keeps empty segments, so text beginning with {c} yields a leading empty
            // text item.
            String[] strConteudo = textoImprimir.Split(new String[] { "{c}" }, StringSplitOptions.None);

            foreach (String linha in strConteudo)
            {
                if (linha.Left(2) == "c}")
                {
                    if (imprimirCodigoBarras)
                    {
                        String strLinha;
                        // Removes every "c}" in the segment, including any inside the code value.
                        strLinha = linha.Replace("c}", String.Empty);
                        // A marker segment without ">" makes Substring throw
                        // ArgumentOutOfRangeException, which escapes Imprimir.
                        strLinha = strLinha.Substring(0, strLinha.IndexOf(">")).Replace("<", String.Empty);

                        // The QRCode prefix selects a QR code; BarCode or no prefix selects a
                        // barcode.
                        if (strLinha.Contains("QRCode"))
                        {
                            strLinha = strLinha.Replace("QRCode", String.Empty);
                            novoConteudo.Tipo = ConteudoImpressaoTipo.QRCode;
                        }
                        else if (strLinha.Contains("BarCode"))
                        {
                            strLinha = strLinha.Replace("BarCode", String.Empty);
                            novoConteudo.Tipo = ConteudoImpressaoTipo.Codigo;
                        }
                        else
                        {
                            novoConteudo.Tipo = ConteudoImpressaoTipo.Codigo;
                        }
                        novoConteudo.Texto = strLinha;
                        listaConteudo.Add(novoConteudo);
                    }
                    // When the code is skipped, a missing ">" gives IndexOf -1, so the whole
                    // segment is used as text.
                    novoConteudo = new ConteudoImpressao();
                    novoConteudo.Texto = linha.Substring(linha.IndexOf(">") + 1);
                    novoConteudo.Tipo = ConteudoImpressaoTipo.Texto;
                    listaConteudo.Add(novoConteudo);
                    novoConteudo = new ConteudoImpressao();
                }
                else
                {
                    novoConteudo.Texto = linha;
                    novoConteudo.Tipo = ConteudoImpressaoTipo.Texto;
                    listaConteudo.Add(novoConteudo);
                    novoConteudo = new ConteudoImpressao();
                }
            }

            return listaConteudo;
        }

        /// <summary>
        /// Each line of the text becomes a plain LinhaImpressao with default alignment, printed
        /// with no header.
        /// </summary>
        public void Imprimir(StringBuilder Documento, bool ImprimirLogo = false)
        {
            List<LinhaImpressao> listaLinhas = new List<LinhaImpressao>();
            // Splits only on Environment.NewLine, so a bare "\n" stays inside one line.
            foreach (String strLinha in Documento.ToString().Split(new String[] { Environment.NewLine }, StringSplitOptions.None))
            {
                LinhaImpressao novaLinha = new LinhaImpressao();
                novaLinha.Texto = strLinha;
                listaLinhas.Add(novaLinha);
            }
            Imprimir(listaLinhas);
        }

        public void ImprimirLogoMarca()
        {
            throw new NotSupportedException();
        }

        public void SalvarConfiguracao()
        {
            throw new NotSupportedException();
        }

        public bool TestarConexao()
        {
            throw new NotSupportedException();
        }

        [DllImport("user32.dll", CharSet = CharSet.Auto, SetLastError = true)]
        static extern IntPtr FindWindow(string lpClassName, string lpWindowName);
        [DllImport("User32.dll")]
        private static extern bool SetForegroundWindow(IntPtr hWnd);

        public void Imprimir(List<String> Documento, bool ImprimirLogo = false)
        {
            StringBuilder mBuilder = new StringBuilder();

            // AppendLine adds a trailing newline, so ["a","b"] splits into "a", "b" and "". The
            // empty last line produces no item.
            Documento.ForEach(e => mBuilder.AppendLine(e)); 

            Imprimir(mBuilder, ImprimirLogo);
        }

        /// <summary>
        /// Raised from EndPrintPageHandler after the last page of each job.
        /// </summary>
        public event ImpressaoFinalizadaEventHandler OnImpressaoFinalizada;

        /// <summary>
        /// When true, Imprimir routes output through ConfigurarCriarArquivo instead of the plain
        /// controller.
        /// </summary>
        public Boolean SalvarArquivo { get; set; }

        /// <summary>
        /// Replaces the print controller to write the job to a BMP file named "danfe", and widens
        /// the paper.
        /// </summary>
        public void ConfigurarCriarArquivo(PrintDocument prn)
        {
            var _ImageFormat = ImageFormat.Bmp;
            float _ImageResolution = 2;
            long _JpegImageCompressionQuality = 100;
            string nomeArquivo = "danfe";
            PrintControllerFile _PrintController = new PrintControllerFile(_ImageFormat, _ImageResolution, _JpegImageCompressionQuality, nomeArquivo);
            // The status dialog wrapper replaces the StandardPrintController set in Imprimir.
            prn.PrintController = new PrintControllerWithStatusDialog(_PrintController, "");
            // 300 hundredths of an inch wide, and 50 taller than the current paper.
            prn.DefaultPageSettings.PaperSize = new PaperSize("danfepdf", 300, prn.DefaultPageSettings.PaperSize.Height + 50);
        }
    }
}
