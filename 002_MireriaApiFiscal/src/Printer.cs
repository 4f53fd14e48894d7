/*
 * Renders a sale (Pedido) as a receipt through System.Drawing.Printing, either on the configured
 * printer or as image files. It then prints each TEF transaction's customer and merchant slips as
 * separate jobs. Imprimir builds a PrintDocument whose PrintPage event calls PrintPageHandler once
 * per page. That handler lays blocks out top to bottom through PrintBlock and PrintLine, which
 * return the height used so each block starts where the previous one ended. Fields kept across
 * page calls (itensImpressos and the block flags) let a long item list continue on later pages
 * while the header prints once, and EventoImpresso tells subscribers that a job ended or failed.
 */
using CustomExtensions;
using NFeManager.API.v1.Models.XSD;
using Mireria.DataManager.Modelo;
using Mireria.DataManager.ModeloTEF;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Security.Principal;
using System.Text;

namespace Mireria.ApiFiscal
{
    /// <summary>
    /// Uses pedido, empresa and the Get... text builders inherited from BaseDocument. The paging
    /// fields of one instance are never reset, so the header flags and item counter stay as the
    /// last print left them.
    /// </summary>
    public class Printer : BaseDocument
    {
        /// <summary>
        /// Retorna o caminho do arquivo de suspenção
        /// </summary>
        public string CaminhoArquivo
        {
            // Reads a static path from PrintControllerFile, the controller Imprimir installs when
            // NaoImprimir is true.
            get { return PrintControllerFile.CaminhoArquivo; }
        }

        /// <summary>
        /// True, se a impressão será enviada para PDF
        /// </summary>
        public bool NaoImprimir { get; set; }

        /// <summary>
        /// TProtNFe para imprimir
        /// </summary>
        TProtNFe NFCeProt;

        /// <summary>
        /// Código da UF da empresa
        /// </summary>
        int cUF;

        /// <summary>
        /// Quantidade de itens já impressos
        /// </summary>
        double itensImpressos = 0;

        /// <summary>
        /// Altura limite antes de quebrar a página
        /// </summary>
        readonly int LIMITE_TAMANHO_PAGINA = 1000;

        PreviewPrintController ppc = new PreviewPrintController();

        /// <summary>
        /// Blocos de impressão
        /// </summary>
        bool bloco1Ok = false, bloco3Ok = false, bloco32Ok = false;

        /// <summary>
        /// Cria nova instância
        /// </summary>
        /// <param name="pedido">Pedido de venda</param>
        /// <param name="empresa">Empresa que está vendendo</param>
        /// <param name="mDanfeNFCe">Indica que existe um NFCe protocolado</param>
        public Printer(Pedido pedido, Empresa empresa, bool mDanfeNFCe = false)
        {
            // PrintPageHandler assigns Itens and HoraVenda on this cloned object rather than on
            // the caller's argument.
            this.pedido = (Pedido)pedido.Clone();
            this.empresa = empresa;

            // A null NFCeProtData gives a null NFCeProt; the page handler then decides on the
            // protocol lines from NFCe_Protocolo alone.
            this.NFCeProt = (TProtNFe)pedido.NFCeProtData;
            // When true, Imprimir sizes the receipt paper from the item lines through
            // GetAlturaDocumento.
            this.mDanfeNFCe = mDanfeNFCe;
        }

        /// <summary>
        /// Inicia o processo de impressão
        /// </summary>
        public void Imprimir()
        {
            // A printer name is required unless output goes to files; subscribers still receive
            // EventoImpresso before the exception propagates.
            if (string.IsNullOrEmpty(Mireria.Configuracao.MireriaConfig.NFCe_Impressora) && !NaoImprimir)
            {
                if (EventoImpresso != null)
                    EventoImpresso();

                throw new Exception("As configurações para acessar a impressora '" + Mireria.Configuracao.MireriaConfig.NFCe_Impressora + "' não são válidas.");
            }

            PrintDocument pd;

            // Passing IntPtr.Zero to WindowsIdentity.Impersonate runs the block under the
            // process's own identity, and disposing the returned context restores the previous
            // identity.
            using (WindowsIdentity.Impersonate(IntPtr.Zero))
            {
                using (pd = new PrintDocument())
                {
                    PrinterSettings printerSettings = new PrinterSettings();
                    var nomeImpressora = Mireria.Configuracao.MireriaConfig.NFCe_Impressora;

                    // An empty name can only get here when NaoImprimir is true, and then the
                    // default printer of the settings stays selected.
                    if (!string.IsNullOrEmpty(Mireria.Configuracao.MireriaConfig.NFCe_Impressora))
                        pd.PrinterSettings.PrinterName = nomeImpressora;

                    pd.PrintPage += new PrintPageEventHandler(PrintPageHandler);
                    pd.DefaultPageSettings.Margins = new Margins(0, 0, 0, 0);

                    // prn_EndPrint raises EventoImpresso when this job finishes.
                    pd.EndPrint += prn_EndPrint;

                    if (mDanfeNFCe)
                    {
                        // PaperSize takes hundredths of an inch: 300 wide, with a height estimated
                        // from the items as 850 plus 11.37 per item line.
                        System.Drawing.Printing.PaperSize paperSize = new System.Drawing.Printing.PaperSize("danfe", 300, GetAlturaDocumento());

                        pd.DefaultPageSettings.PaperSize = paperSize;
                    }

                    try
                    {
                        // File output replaces the printer: pages are rendered as bitmaps at scale
                        // 2 and quality 100 under the base name danfe, inside a status dialog. The
                        // page height is fixed at LIMITE_TAMANHO_PAGINA + 50 = 1050, overriding
                        // any size set above.
                        if (NaoImprimir)
                        {
                            System.Drawing.Imaging.ImageFormat iformat = System.Drawing.Imaging.ImageFormat.Bmp;
                            float scale = 2.0F;
                            long quality = 100;
                            string arquivo = "danfe";

                            PrintController printController = new PrintControllerFile(iformat, scale, quality, arquivo);

                            pd.PrintController = new System.Windows.Forms.PrintControllerWithStatusDialog(printController, "");
                            pd.DefaultPageSettings.PaperSize = new System.Drawing.Printing.PaperSize("danfepdf", 300, (LIMITE_TAMANHO_PAGINA + 50));
                        }

                        // Print keeps raising PrintPage for as long as the handler leaves
                        // HasMorePages true.
                        pd.Print();
                    }
                    catch (InvalidPrinterException)
                    {
                        // Printer-lookup failures notify subscribers and rethrow with the original
                        // stack; other exception types propagate without the event.
                        if (EventoImpresso != null)
                            EventoImpresso();
                        throw;
                    }
                    catch (System.ComponentModel.Win32Exception)
                    {
                        // Same handling for Win32 errors raised by the spooler or driver.
                        if (EventoImpresso != null)
                            EventoImpresso();
                        throw;
                    }

                    // Reached only when Print returned without throwing.
                    pd.PrintPage -= new PrintPageEventHandler(PrintPageHandler);
                }

                // Corta o papel se tiver ativado
                CortarPapel();
            }

            // Slips print only after the receipt, one job per slip, and for each transaction the
            // customer slip comes before the merchant slip.
            if (pedido.TransacoesTefOn != null)
            {
                if (pedido.TransacoesTefOn.Count > 0)
                {
                    foreach (TransacaoTD transacaoTEF in pedido.TransacoesTefOn)
                    {
                        if (transacaoTEF.ViaCliente != null)
                        {
                            List<string> linhas = new List<string>();

                            foreach (object linha in transacaoTEF.ViaCliente)
                            {
                                // Embedded newlines are stripped so each element becomes exactly
                                // one line; a null element stays null and joins as an empty string
                                // below.
                                linhas.Add(linha != null ? linha.ToString().Replace("\n", string.Empty) + "\n" : null);
                            }

                            // Aggregate needs at least one element, so an empty ViaCliente throws
                            // here. The text goes into a field because PrintPageHandlerViaCliente
                            // reads it during Print.
                            viaCliente = linhas.Aggregate((a, b) => a + b);

                            pd = new PrintDocument();

                            using (WindowsIdentity.Impersonate(IntPtr.Zero))
                            {
                                using (pd)
                                {
                                    PrinterSettings printerSettings = new PrinterSettings();
                                    var nomeImpressora = Mireria.Configuracao.MireriaConfig.NFCe_Impressora;
                                    pd.PrinterSettings.PrinterName = nomeImpressora;

                                    // This job has no EndPrint handler, so the customer slip
                                    // raises no EventoImpresso.
                                    pd.PrintPage += new PrintPageEventHandler(PrintPageHandlerViaCliente);
                                    pd.DefaultPageSettings.Margins = new Margins(0, 0, 0, 0);
                                    pd.Print();
                                    pd.PrintPage -= new PrintPageEventHandler(PrintPageHandlerViaCliente);

                                    // Corta o papel se tiver ativado
                                    CortarPapel();
                                }
                            }
                        }

                        if (transacaoTEF.ViaEstabelecimento != null)
                        {
                            List<string> linhas = new List<string>();

                            foreach (object linha in transacaoTEF.ViaEstabelecimento)
                            {
                                linhas.Add(linha != null ? linha.ToString().Replace("\n", string.Empty) + "\n" : null);
                            }

                            // Joined the same way as the customer slip; an empty
                            // ViaEstabelecimento throws.
                            viaEstab = linhas.Aggregate((a, b) => a + b);

                            using (WindowsIdentity.Impersonate(IntPtr.Zero))
                            {
                                using (pd = new PrintDocument())
                                {
                                    PrinterSettings printerSettings = new PrinterSettings();
                                    var nomeImpressora = Mireria.Configuracao.MireriaConfig.NFCe_Impressora;
                                    pd.PrinterSettings.PrinterName = nomeImpressora;

                                    pd.PrintPage += new PrintPageEventHandler(PrintPageHandlerViaEstab);
                                    pd.DefaultPageSettings.Margins = new Margins(0, 0, 0, 0);

                                    // The merchant slip raises EventoImpresso again when it ends,
                                    // so subscribers can receive the event more than once per
                                    // Imprimir call.
                                    pd.EndPrint += prn_EndPrint;

                                    pd.Print();

                                    pd.PrintPage -= new PrintPageEventHandler(PrintPageHandlerViaEstab);

                                    // Corta o papel se tiver ativado
                                    CortarPapel();
                                }
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Cutting is switched by PMForcarCortePagina and goes around the PrintDocument, sending
        /// raw bytes straight to the printer named in the configuration. It is called after each
        /// job, including when the receipt went to files.
        /// </summary>
        private void CortarPapel()
        {
            if (Mireria.Configuracao.MireriaConfig.PMForcarCortePagina)
            {
                // Envia comando para cortar papel
                int[] comandoCorte = { 29, 86, 0 };

                // The three command values are passed as ints and converted by intTobyte before
                // sending.
                PrintManager.Util.RawPrinterHelper.SendBytesToPrinter(Mireria.Configuracao.MireriaConfig.NFCe_Impressora, PrintManager.Util.RawPrinterHelper.intTobyte(comandoCorte));
            }
        }

        /// <summary>
        /// Estimates the receipt height before printing, with the same 52-character width and item
        /// number width of 15 that PrintPageHandler uses. All items count here, cancelled ones
        /// included. Example: 3 items of 2 lines each give 850 + 6 × 11.37 = 918.22, truncated to
        /// 918.
        /// </summary>
        private int GetAlturaDocumento()
        {
            double alturaDocumentoPadrao = 850;

            if (pedido.Itens != null)
            {
                if (pedido.Itens.Count > 0)
                {
                    pedido.Itens.ForEach(f =>
                    {
                        this.SetQuantidadeCaracteresImprimiveis(52);

                        string alinha = this.GetBloco3ItemSpooler(f, 15).ToString();

                        alturaDocumentoPadrao += this.GetTamanhoLinhaSpooler(alinha);
                    });
                }
            }

            return (int)alturaDocumentoPadrao;
        }

        /// <summary>
        /// Counts non-empty lines after splitting on both \n and \r, so \r\n counts once and blank
        /// lines count zero, then multiplies by 11.37 units per line. Example: "a\r\nb\n" gives 2
        /// lines and 22.74; null or empty text gives 0.
        /// </summary>
        private double GetTamanhoLinhaSpooler(string mlinha)
        {
            double altura = 0;

            if (!string.IsNullOrEmpty(mlinha))
            {
                altura += mlinha.Split(new string[] { "\n", "\r" }, StringSplitOptions.RemoveEmptyEntries).Count() * 11.37;
            }
            else
                return altura;

            return altura;
        }

        /// <summary>
        /// Enviado quando a impressão foi concluída com sucesso
        /// </summary>
        /// <param name="sender">Delegator</param>
        /// <param name="e">Argumentos de evento</param>
        void prn_EndPrint(object sender, PrintEventArgs e)
        {
            if (EventoImpresso != null)
                EventoImpresso();
        }

        /// <summary>
        /// Runs once per printed page, starting each time at the page top with alturaTotal 0. The
        /// item section resumes where the previous page stopped, through itensImpressos. The footer
        /// (totals, taxes, NFC-e data, QR code and messages) prints only on the page where the
        /// remaining items end with room for a 500-unit reserve.
        /// </summary>
        private void PrintPageHandler(object sender, PrintPageEventArgs args)
        {
            bool processoAntigo = false; // Legado

            int alturaTotal = 0;

            /* Define o ID para contabilização de itens */
            List<PedidoItem> itens = pedido.Itens;
            int cont = 1;

            // IDs are reassigned 1..n over all items, cancelled ones included, on every page call,
            // giving the gap-free numbering that the item loop relies on.
            itens.ForEach(item => { item.ID = cont; cont++; });

            pedido.Itens = itens;

            var privateFonts = new System.Drawing.Text.PrivateFontCollection();
            // The font file is expected in a Fonte folder next to the executing assembly; the
            // leading backslash in arquivo joins it to that folder, and Families[0] below needs
            // the file to have loaded.
            string caminho = Path.Combine(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location), "Fonte");
            string arquivo = @"\mplus-1m-medium.ttf";
            privateFonts.AddFontFile(caminho + arquivo);

            // Every font is the same face at size 7; they differ only by bold or regular style.
            int fontSize = 7;
            Font font = new Font(privateFonts.Families[0], fontSize);
            Font fontNegrito = new Font(font, FontStyle.Bold);
            Font fontSubTitulo = new Font(new Font(privateFonts.Families[0], fontSize), FontStyle.Bold);
            Font fontDetalheVenda = new Font(new Font(privateFonts.Families[0], fontSize), FontStyle.Bold);
            Font fontCorpoNegrito = new Font(new Font(privateFonts.Families[0], fontSize), FontStyle.Bold);
            Font fontUrl = new Font(new Font(privateFonts.Families[0], fontSize), FontStyle.Regular);
            int larguraNumeroItem = 15;

            StringFormat alinhadoCentro = new StringFormat();
            alinhadoCentro.Alignment = StringAlignment.Center;
            alinhadoCentro.LineAlignment = StringAlignment.Center;

            StringFormat alinhadoEsquerda = new StringFormat();
            alinhadoEsquerda.Alignment = StringAlignment.Near;
            alinhadoEsquerda.LineAlignment = StringAlignment.Near;

            // Quantidade de caracteres que podem ser impressos horizontalmente
            int _condensado = 52;

            // Keeps five units off the right edge for every block.
            int larguraPagina = args.PageBounds.Width - 5;

            // Sets the 52-character width in the base class that the Get... builders use to lay
            // out their text.
            SetQuantidadeCaracteresImprimiveis(_condensado);

            StringBuilder bloco1 = GetBloco1();
            // The logo and bloco1 print only on the first page, because bloco1Ok stays true for
            // later pages; bloco1 is still built on every call.
            if (!bloco1Ok)
            {
                if (Mireria.Configuracao.MireriaConfig.PMLogo != string.Empty)
                {
                    // PMLogo holds a Base64 image, scaled to 270x60 and drawn at the top-left,
                    // which pushes later blocks down 60 units.
                    var img = new MemoryStream(System.Convert.FromBase64String(Mireria.Configuracao.MireriaConfig.PMLogo));
                    Image cropLogo = new System.Drawing.Bitmap(System.Drawing.Image.FromStream(img), new Size(270, 60));
                    args.Graphics.DrawImage(cropLogo, 0, 0);

                    alturaTotal += 60;
                }

                alturaTotal += PrintBlock(ref args, bloco1, fontNegrito, larguraPagina, alturaTotal, alinhadoEsquerda, Pens.Black);
                bloco1Ok = true;
            }

            // The section title between two dashed lines also prints on the first page only.
            if (!bloco3Ok)
            {
                StringBuilder bloco3Cabecalho = new StringBuilder();

                // Tracejado separador de blocos
                alturaTotal += PrintBlock(ref args, new StringBuilder(new String('-', _condensado)), fontSubTitulo, larguraPagina, alturaTotal, alinhadoEsquerda, null);

                alturaTotal += PrintBlock(ref args, GetBloco2(Mireria.Configuracao.MireriaConfig.SAT_Ativado), fontSubTitulo, larguraPagina, alturaTotal, alinhadoCentro, null);

                // Tracejado separador de blocos
                alturaTotal += PrintBlock(ref args, new StringBuilder(new String('-', _condensado)), fontSubTitulo, larguraPagina, alturaTotal, alinhadoEsquerda, null);

                bloco3Ok = true;
            }

            StringBuilder bloco3 = new StringBuilder();
            // Column titles go into bloco3 only on the first page, so later pages list items
            // without them.
            if (!bloco32Ok)
            {
                bloco3.AppendLine(GetBloco3Colunas());
                bloco32Ok = true;
            }

            List<PedidoItem> lstItensAImprimir = new List<PedidoItem>();

            if (!processoAntigo)
            {
                // Starts at the first non-cancelled item not yet printed; for example, after 20
                // items on page one, Skip(20) resumes at the 21st non-cancelled item.
                foreach (PedidoItem item in pedido.Itens.Where(x => !x.Cancelado).Skip((int)itensImpressos))
                {
                    // This handler runs once per page, and IDs start at 1 and go up with no gaps.
                    // Items already printed are skipped by their position among the non-cancelled
                    // items, because cancelled items still take up an ID while itensImpressos
                    // counts only printed items.
                    if (item.ID > itensImpressos)
                    {
                        lstItensAImprimir.Add(item);
                    }
                }

                foreach (PedidoItem item in lstItensAImprimir)
                {
                    bloco3.Append(GetBloco3ItemSpooler(item, larguraNumeroItem));
                    bloco3.AppendLine();

                    // The counter rises before the height check, so the item that crosses the
                    // limit is printed on this page and not repeated on the next.
                    itensImpressos++;

                    // Estimated height of the item text so far plus the blocks above it. Example:
                    // alturaTotal 300 and 62 lines give 300 + 62 × 11.37 = 1004.94, which reaches
                    // the 1000 limit and ends the page.
                    double atualAlturaOSpooler = this.GetTamanhoLinhaSpooler(bloco3.ToString()) + alturaTotal;

                    if (atualAlturaOSpooler >= LIMITE_TAMANHO_PAGINA)
                    {
                        args.HasMorePages = true;

                        break;
                    }
                    else
                    {
                        // Cleared for each item that fits, so after the loop HasMorePages reflects
                        // only the check on the last item handled.
                        args.HasMorePages = false;
                    }
                }
            }
            else
            {
                lstItensAImprimir.AddRange(pedido.Itens.Where(x => !x.Cancelado));

                foreach (PedidoItem item in pedido.Itens.Where(x => !x.Cancelado))
                {
                    bloco3.Append(GetBloco3ItemSpooler(item, larguraNumeroItem));
                    bloco3.AppendLine();
                }
            }

            StringFormat formatacao = new StringFormat();
            formatacao.Alignment = StringAlignment.Near;
            formatacao.LineAlignment = StringAlignment.Near;

            // The item block is drawn at the current height, and its measured height from
            // PrintBlock, not the estimate, advances alturaTotal.
            alturaTotal += PrintBlock(ref args, bloco3, fontDetalheVenda, larguraPagina, alturaTotal, formatacao, null);

            if (!processoAntigo)
            {
                // Items remain, so totals and the rest wait for a later page.
                if (lstItensAImprimir.Count > 0 && args.HasMorePages)
                {
                    return;
                }
                else
                {
                    // The footer needs a 500-unit reserve. If alturaTotal is 500 or more after the
                    // items, a new page is requested, and the next call finds no items left and
                    // prints only the footer.
                    if ((alturaTotal + 500) >= LIMITE_TAMANHO_PAGINA)
                    {
                        args.HasMorePages = true;
                        return;
                    }
                }
            }

            // Receives only the items gathered in this page call; on a footer-only page that list
            // is empty.
            StringBuilder blocoDesconto = GetBlocoDesconto(lstItensAImprimir);

            // A null result means there is no discount section.
            if (blocoDesconto != null)
            {
                StringFormat formatacaoBlocoDesconto = new StringFormat();
                formatacao.Alignment = StringAlignment.Far;
                formatacao.LineAlignment = StringAlignment.Far;

                alturaTotal += PrintBlock(ref args, blocoDesconto, fontDetalheVenda, larguraPagina, alturaTotal, formatacao, null);
            }

            alturaTotal += PrintBlock(ref args, new StringBuilder(new String('-', _condensado)), fontDetalheVenda, larguraPagina, alturaTotal, alinhadoEsquerda, null);

            // Quantity, subtotal, optional surcharge, discount only when DescontoValor is
            // positive, then total and the payment column titles.
            StringBuilder bloco4 = new StringBuilder();
            bloco4.AppendLine(GetTotalQuantidade(larguraNumeroItem));
            bloco4.AppendLine(GetTotalValorSubTotal(larguraNumeroItem));

            string totalAcrescimo = GetTotalAcrescimo(larguraNumeroItem);

            if (totalAcrescimo != null)
            {
                bloco4.AppendLine(totalAcrescimo);
            }

            if (pedido.DescontoValor > 0)
                bloco4.AppendLine(GetTotalDesconto(larguraNumeroItem));

            bloco4.AppendLine(GetTotalTotal(larguraNumeroItem));
            bloco4.AppendLine(GetTotalColunasForma());

            // One line per payment; payments with a null description are left out.
            for (int i = 0; i < pedido.Pagamentos.Count(); i++)
            {
                string pagamentoDesc = pedido.Pagamentos[i].Descricao;

                if (pagamentoDesc == null)
                {
                    continue;
                }

                int descLen = pagamentoDesc.Length;
                decimal troco = 0;

                if (pedido.ID == 0)
                    troco = (i == 0 && "ESPÉCIE".Equals(pagamentoDesc)) ? (pedido.Pagamentos[i].ValorDigitado - pedido.Pagamentos[i].ValorPago) : 0;

                // Shows the typed amount when it is positive, otherwise the amount paid.
                decimal pagamentoValor = pedido.Pagamentos[i].ValorDigitado > 0 ? pedido.Pagamentos[i].ValorDigitado : pedido.Pagamentos[i].ValorPago;
                // The C format follows the current culture's currency symbol and separators.
                string descValorLen = pagamentoValor.ToString("C");
                int valLen = descValorLen.Length;

                // The description is padded so the amount ends at column 38. If description plus
                // currency text is longer than 38, no padding is added.
                string linha4 = pagamentoDesc + new string(' ', Math.Max(0, 38 - pagamentoDesc.Length - descValorLen.Length)) + descValorLen;

                // Example: a 7-character description and an 8-character amount text get 38 − 7 − 8
                // = 23 spaces between them.
                bloco4.AppendLine(linha4);
            }

            // Imprime o troco
            decimal trocoTotal = pedido.Troco;

            // The change line appears only when pedido.Troco is positive.
            if (trocoTotal > 0)
            {
                bloco4.AppendLine(GetTotalTroco());
            }

            alturaTotal += PrintBlock(ref args, bloco4, fontNegrito, larguraPagina, alturaTotal, alinhadoEsquerda, Pens.Black);

            // Tracejado separador de blocos
            alturaTotal += PrintBlock(ref args, new StringBuilder(new String('-', _condensado)), fontDetalheVenda, larguraPagina, alturaTotal, alinhadoEsquerda, null);

            // The tax block comes from the base class and depends on whether SAT is active.
            StringBuilder bloco5 = GetTributos(Mireria.Configuracao.MireriaConfig.SAT_Ativado, _condensado);
            alturaTotal += PrintBlock(ref args, bloco5, fontNegrito, larguraPagina, alturaTotal, alinhadoEsquerda, Pens.Black);

            // Tracejado separador de blocos
            alturaTotal += PrintBlock(ref args, new StringBuilder(new String('-', _condensado)), fontDetalheVenda, larguraPagina, alturaTotal, alinhadoEsquerda, null);

            StringBuilder bloco6 = new StringBuilder();
            // A null tipoEmissao leaves bloco6 empty; PrintBlock still adds 1 unit for it.
            string tipoEmissao = GetBloco6TipoEmissao(Mireria.Configuracao.MireriaConfig.SAT_Ativado);

            if (tipoEmissao != null)
            {
                bloco6.AppendLine(tipoEmissao);
            }

            alturaTotal += PrintBlock(ref args, bloco6, fontDetalheVenda, larguraPagina, alturaTotal, alinhadoCentro, null);

            // Blocos 7, 8 e parte do 9 exclusivos de NFC-e

            bloco6 = new StringBuilder();
            string url = null;

            // Number, series, consultation URL, access key and protocol print only when SAT is
            // off.
            if (!Mireria.Configuracao.MireriaConfig.SAT_Ativado)
            {
                bloco6 = new StringBuilder();

                // A HoraVenda of zero ticks is replaced by the current time and written back, so
                // the QR data reuses that same time when NFCe_Data is null.
                pedido.HoraVenda = pedido.HoraVenda == new DateTime(0) ? DateTime.Now : pedido.HoraVenda;

                var dataVenda = pedido.HoraVenda;

                bloco6.AppendLine("Número: " + pedido.NFCe_NRO.ToString() + " Série: " + pedido.NFCe_Serie);

                bloco6.AppendLine(" Emissão: " + dataVenda.ToString());

                // cUF is taken from the first two digits of empresa.CodigoCidade, and fewer than
                // two digits make Substring throw. With SAT active this line is skipped and cUF
                // keeps its previous value, 0 on a new instance, which the QR URL lookup below
                // then receives.
                cUF = int.Parse(empresa.CodigoCidade.ToString().Substring(0, 2));

                // true selects the consultation URL printed as text; the QR code below asks for
                // the false variant.
                url = URLCreator.GetUrlByUF(cUF, true, Mireria.Configuracao.MireriaConfig.NFCe_TipoAmbiente);

                alturaTotal += PrintBlock(ref args, bloco6, fontDetalheVenda, larguraPagina, alturaTotal, alinhadoCentro, Pens.Black);

                // Bloco 7

                bloco6 = new StringBuilder();
                bloco6.AppendLine("Consulte pela Chave de Acesso em ");
                alturaTotal += PrintBlock(ref args, bloco6, fontDetalheVenda, larguraPagina, alturaTotal, alinhadoEsquerda, null);

                bloco6 = new StringBuilder();
                // The URL is wrapped into lines of at most 52 characters.
                foreach (string line in PrintManager.Util.Tools.DividirString(url, _condensado))
                {
                    bloco6.AppendLine(line);
                }

                alturaTotal += PrintBlock(ref args, bloco6, fontUrl, larguraPagina, alturaTotal, alinhadoEsquerda, Pens.Black);

                // Tracejado separador de blocos
                alturaTotal += PrintBlock(ref args, new StringBuilder(new String('-', _condensado)), fontDetalheVenda, larguraPagina, alturaTotal, alinhadoEsquerda, null);

                bloco6 = new StringBuilder();
                string chaveAux = pedido.NFCe_Chave;

                int t = 4;

                // Inserts a space after every four characters. Example: for a 44-character key,
                // spaces go at 4, 9, 14, ..., 54, giving 11 groups of four and a trailing space. A
                // key shorter than 44 characters, or a null key, makes this throw.
                for (; t < 55; t += 4)
                {
                    chaveAux = chaveAux.Insert(t, " ");
                    t++;
                }

                bloco6.AppendLine(chaveAux);

                alturaTotal += PrintBlock(ref args, bloco6, fontUrl, larguraPagina, alturaTotal, alinhadoEsquerda, Pens.Black);
                bloco6.Clear();

                // DateTime.Parse uses the current culture; a null NFCe_Data yields
                // DateTime.MinValue, which is then printed as the authorization date.
                DateTime? data = pedido.NFCe_Data != null ? DateTime.Parse(pedido.NFCe_Data) : new DateTime?();
                DateTime dataAutorizacao = data.GetValueOrDefault();

                // The protocol lines appear when either the protocol object or the protocol number
                // exists; otherwise bloco6 stays empty.
                if (NFCeProt != null || !string.IsNullOrEmpty(pedido.NFCe_Protocolo))
                {
                    bloco6.AppendLine("Protocolo de Autorização: " + pedido.NFCe_Protocolo);
                    bloco6.AppendLine("Data de autorização: " + dataAutorizacao.ToString());
                }

                alturaTotal += PrintBlock(ref args, bloco6, fontUrl, larguraPagina, alturaTotal, alinhadoCentro, Pens.Black);

                // Tracejado separador de blocos
                alturaTotal += PrintBlock(ref args, new StringBuilder(new String('-', _condensado)), fontDetalheVenda, larguraPagina, alturaTotal, alinhadoEsquerda, null);
            }

            // A null format makes PrintLine fall back to left and top alignment.
            alturaTotal += PrintBlock(ref args, GetBlocoConsumidor(pedido, _condensado), fontNegrito, larguraPagina, alturaTotal, null, null);

            // Tracejado separador de blocos
            alturaTotal += PrintBlock(ref args, new StringBuilder(new String('-', _condensado)), fontDetalheVenda, larguraPagina, alturaTotal, alinhadoEsquerda, null);

            // Bloco 9
            var bloco9 = new StringBuilder();

            bloco9.AppendLine("Consulta via leitor de QR Code");

            bloco9.AppendLine();

            // PrintBlock's split drops the blank line appended above, so only the title takes
            // space.
            alturaTotal += PrintBlock(ref args, bloco9, fontNegrito, larguraPagina, alturaTotal, null, Pens.Transparent);

            // QR settings: byte mode, module scale 2, fixed version 14 and error correction level
            // M; the fixed version keeps the module count the same whatever the content.
            ThoughtWorks.QRCode.Codec.QRCodeEncoder encoder = new ThoughtWorks.QRCode.Codec.QRCodeEncoder();

            encoder.QRCodeEncodeMode = ThoughtWorks.QRCode.Codec.QRCodeEncoder.ENCODE_MODE.BYTE;
            int scale = 2;
            encoder.QRCodeScale = (scale);
            int version = 14;
            encoder.QRCodeVersion = version;
            encoder.QRCodeErrorCorrect = ThoughtWorks.QRCode.Codec.QRCodeEncoder.ERROR_CORRECTION.M;

            decimal icms = pedido.ValorICMS;

            // When RegimeTributario is 1, the ICMS value sent in the QR data is 0.
            if (empresa.RegimeTributario == 1)
            {
                icms = 0;
            }

            string cpf = pedido.Cliente.CNPJ;

            // Arguments in order: access key, environment code, buyer CNPJ or empty, NFCe_Data or
            // else HoraVenda as text, total and ICMS in two-decimal form, null, then the CSC order
            // and CSC.
            var version_Qrcode = new URLCreator(
                    pedido.NFCe_Chave,
                    Mireria.Configuracao.MireriaConfig.NFCe_TipoAmbiente.ToString(), // "1 = Produção | 2 = Homologação",
                    cpf == null ? "" : cpf,
                    pedido.NFCe_Data == null ? pedido.HoraVenda.ToString() : pedido.NFCe_Data,
                    pedido.ValorTotal.ToFormatoDecimal2NFe(),
                    icms.ToFormatoDecimal2NFe(),
                    null,
                    Mireria.Configuracao.MireriaConfig.NFCe_OrdemCSC,
                    Mireria.Configuracao.MireriaConfig.NFCe_CSC
                );

            string versaoQRCode = version_Qrcode.getURL();

            // The per-state base URL is placed before the query text returned by getURL.
            url = URLCreator.GetUrlByUF(cUF, false, Mireria.Configuracao.MireriaConfig.NFCe_TipoAmbiente);
            versaoQRCode = url + versaoQRCode;

            Image ImageQRCode = encoder.Encode(versaoQRCode.Trim());
            // Centres the image using integer halves and places it 10 units below the last block.
            // Example: page width 295 and a 150-wide image give x = 147 − 75 = 72.
            var crop = new RectangleF(larguraPagina / 2 - (ImageQRCode.Width / 2), 10 + alturaTotal, ImageQRCode.Width, ImageQRCode.Height);
            args.Graphics.DrawImage(ImageQRCode, crop);

            // The QR height plus the 10-unit gap advances the layout.
            alturaTotal += ImageQRCode.Height + 10;

            // Imprime a mensagem apenas quando :
            // Ela for configurada manualmente pelo usuário
            if (!string.IsNullOrEmpty(pedido.Mensagem))
            {
                // Blank lines are dropped, and each remaining line is wrapped to 52 characters and
                // printed as its own block.
                var linhas = pedido.Mensagem.Split(new string[] { "\n", "\r" }, StringSplitOptions.RemoveEmptyEntries).ToList();

                this.tratarLinhasMensagem(linhas).ForEach(texto => alturaTotal += PrintBlock(ref args, new StringBuilder(texto), fontDetalheVenda, larguraPagina, alturaTotal, alinhadoEsquerda, null));
            }

            if (!string.IsNullOrEmpty(pedido.BarNomeCliente))
            {
                alturaTotal += PrintBlock(ref args, new StringBuilder(pedido.BarNomeCliente), fontDetalheVenda, larguraPagina, alturaTotal, alinhadoEsquerda, null);
            }

            // Last line of the receipt, carrying the application version.
            alturaTotal += PrintBlock(ref args, new StringBuilder(String.Format("@PDV NFC-e {0}", Mireria.Configuracao.MireriaConfig.VersaoAplicativo)), fontDetalheVenda, larguraPagina, alturaTotal, alinhadoEsquerda, null);
        }

        /// <summary>
        /// Wraps each line to 52 characters with DividirString and flattens the pieces in order; an
        /// empty or null entry becomes a single space so it still produces a line.
        /// </summary>
        private List<string> tratarLinhasMensagem(List<string> mListaLinhas)
        {
            List<string> mListaTemp = new List<string>();

            mListaLinhas.ForEach(mlinha =>
            {
                PrintManager.Util.Tools.DividirString(!string.IsNullOrEmpty(mlinha) ? mlinha : " ", 52).ForEach(linha2 => mListaTemp.Add(linha2));
            });

            return mListaTemp;
        }

        /// <summary>
        /// Prints the customer slip from viaCliente as one block. HasMorePages is never set, so the
        /// job is one page and text past the page end is not continued. Despite its name,
        /// alinhadoCentro aligns left and top.
        /// </summary>
        private void PrintPageHandlerViaCliente(object sender, PrintPageEventArgs args)
        {
            Font font = new Font("Courier New", 7.0f);
            Font fontNegrito = new Font(font, FontStyle.Regular);

            StringFormat alinhadoCentro = new StringFormat();
            alinhadoCentro.Alignment = StringAlignment.Near;
            alinhadoCentro.LineAlignment = StringAlignment.Near;

            int larguraPagina = args.PageBounds.Width - 5;
            int alturaTotal = 0;

            // Bloco 4
            StringBuilder bloco4 = new StringBuilder();

            bloco4.AppendLine(viaCliente);
            alturaTotal += PrintBlock(ref args, bloco4, fontNegrito, larguraPagina, alturaTotal, alinhadoCentro, Pens.Transparent);
        }

        /// <summary>
        /// Each field is set by Imprimir just before its slip job and read by the matching page
        /// handler during Print.
        /// </summary>
        string viaCliente, viaEstab;

        /// <summary>
        /// Same layout as the customer slip, using viaEstab.
        /// </summary>
        private void PrintPageHandlerViaEstab(object sender, PrintPageEventArgs args)
        {
            Font font = new Font("Courier New", 7.0f);
            Font fontNegrito = new Font(font, FontStyle.Regular);

            StringFormat alinhadoCentro = new StringFormat();
            alinhadoCentro.Alignment = StringAlignment.Near;
            alinhadoCentro.LineAlignment = StringAlignment.Near;

            int larguraPagina = args.PageBounds.Width - 5;
            int alturaTotal = 0;

            // Bloco 4
            StringBuilder bloco4 = new StringBuilder();

            bloco4.AppendLine(viaEstab);
            alturaTotal += PrintBlock(ref args, bloco4, fontNegrito, larguraPagina, alturaTotal, alinhadoCentro, Pens.Transparent);
        }

        /// <summary>
        /// Set only in the constructor; it switches the item-based paper height on.
        /// </summary>
        private bool mDanfeNFCe;

        /// <summary>
        /// Desenha bloco com aferição de altura
        /// </summary>
        /// <param name="args">Objeto que controla a impressão da página</param>
        /// <param name="contents">Conteúdo do bloco a ser impresso</param>
        /// <param name="font">Fonte a ser utilizada na impressão</param>
        /// <param name="largura">Largura da página que será impressa</param>
        /// <param name="alturaAnterior">Altura final do último bloco impresso</param>
        /// <param name="formatacao">Formatação do bloco. Define o alinhamento</param>
        /// <param name="pen">Traço a ser utilizado para desenhar a borda do bloco. Use <code>null</code> para usar o padrão</param>
        /// <returns>Altura do bloco que foi impresso agora</returns>
        private int PrintBlock(ref PrintPageEventArgs args, StringBuilder contents, Font font, int largura, int alturaAnterior, StringFormat formatacao, Pen pen)
        {
            // Returns 1 plus the sum of the line heights. Example: two lines measured at 12 give
            // PrintLine results of 13 each, so PrintBlock returns 1 + 26 = 27, and the caller's
            // alturaTotal grows by 27.
            int linhas = 1;
            int lastY = alturaAnterior;
            // Splitting on \n and \r with empty entries removed drops blank lines, so AppendLine()
            // alone adds no space; an empty block draws nothing but still returns 1.
            List<string> blocoLinhas = contents.ToString().Split(new string[] { "\n", "\r" }, StringSplitOptions.RemoveEmptyEntries).ToList();

            foreach (string linha in blocoLinhas)
            {
                int alturaLinha = PrintLine(ref args, linha, font, largura, lastY, formatacao, pen);

                linhas += alturaLinha;
                lastY += alturaLinha;
            }

            return linhas;
        }

        /// <summary>
        /// Desenha linha com aferição de altura
        /// </summary>
        /// <param name="args">Objeto que controla a impressão da página</param>
        /// <param name="contents">Conteúdo do bloco a ser impresso</param>
        /// <param name="font">Fonte a ser utilizada na impressão</param>
        /// <param name="largura">Largura da página que será impressa</param>
        /// <param name="alturaAnterior">Altura final do último bloco impresso</param>
        /// <param name="formatacao">Formatação do bloco. Define o alinhamento</param>
        /// <param name="pen">Traço a ser utilizado para desenhar a borda do bloco. Use <code>null</code> para usar o padrão</param>
        /// <returns>Altura da linha que foi impressa agora</returns>
        private int PrintLine(ref PrintPageEventArgs args, string contents, Font font, int largura, int alturaAnterior, StringFormat formatacao, Pen pen)
        {
            // A null format falls back to left and top alignment.
            StringFormat auxformatacao = new StringFormat();

            if (formatacao == null)
            {
                auxformatacao.Alignment = StringAlignment.Near;
                auxformatacao.LineAlignment = StringAlignment.Near;
            }
            else
            {
                auxformatacao = formatacao;
            }

            int linhas = 1;

            // Row height is the measured text height truncated to int, plus 1; the text is drawn
            // into a rectangle of that height across the page width.
            linhas += (int)args.Graphics.MeasureString(contents, font).Height;
            Rectangle dimensao = new Rectangle(0, alturaAnterior, largura, linhas);
            args.Graphics.DrawString(contents.ToString(), font, Brushes.Black, dimensao, auxformatacao);

            if (pen == null)
                pen = Pens.Black;

            return linhas;
        }

        /// <summary>
        /// Raised after the receipt and merchant-slip jobs end, and before a printer error or a
        /// missing printer name is thrown.
        /// </summary>
        public event EventoImpressoDelegate EventoImpresso;

        public delegate void EventoImpressoDelegate();

        public delegate void EventoErroDelegate(string mensagem);
    }
}
