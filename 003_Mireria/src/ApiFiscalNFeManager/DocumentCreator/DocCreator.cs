/*
 * Builds printable receipt lines for a fiscal sale from a copy of the order and the company
 * record. CreateDocument calls Create, which fills the body (document) and header
 * (documentCabecalho) lists. Create either generates the fiscal document and DANFE print data
 * through Emissao.Core and ImpressaoNFCe, or reuses DadosImpressao if it was set, and converts
 * those lines into the PrintManager line types. CreateDocument then appends TEF card slips to
 * documentCartao. CreateDocumentCancelamento fills the same lists for a cancellation receipt,
 * CriarDocumentoPromocao returns a separate list of promotional items, and Dispose empties the
 * lists.
 */
using NFeManager.Integracao.Controllers;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Text;
using System.Linq;
using PrintManager.Util;
using ThoughtWorks.QRCode.Codec;
using System.Text;
using System.IO;
using System.Reflection;
using Mireria.DataManager.Modelo;
using PrintManager.PrintManager;
using PrintManager;
using Mireria.Configuracao;

namespace ApiFiscalNFeManager.DocumentCreator
{
    public class DocCreator : IDisposable
    {
        /// <summary>
        /// Holds the result of pedido.Clone(); Create passes this field by ref to
        /// GerarDocumentoFiscal and may write NFCe_Data on it, so those changes land on this
        /// object.
        /// </summary>
        protected Mireria.DataManager.Modelo.Pedido pedido;
        protected Mireria.DataManager.Modelo.Empresa empresa;
        /// <summary>
        /// Receive the last joined slip text in CreateDocument and are overwritten on each slip.
        /// </summary>
        private string viaCliente;
        private string viaEstab;

        /// <summary>
        /// The body, card-slip and header lists that callers read after one of the Create methods
        /// runs; Create replaces document and documentCabecalho but leaves documentCartao as it is.
        /// </summary>
        public List<PrintManager.LinhaImpressao> document { get; private set; }
        public List<PrintManager.LinhaImpressao> documentCartao { get; private set; }

        public List<PrintManager.LinhaCabecalho> documentCabecalho { get; private set; }
        /// <summary>
        /// When set before CreateDocument, Create skips fiscal generation and only converts these
        /// lines; once Create has filled it, later calls reuse the same data.
        /// </summary>
        public NFeManager.Impressao.ImpressaoNFCe.DadosImpressao DadosImpressao { get; set; }

        /// <summary>
        /// Passed negated to the DANFE generators in Create.
        /// </summary>
        public bool ViaEstabelecimento { get; set; } = false;

        /// <summary>
        /// Line width in characters, used for the DANFE and for wrapping and separators in the
        /// cancellation receipt.
        /// </summary>
        private int mQuantdadeCaracteresImprimiveis;

        private bool disposed = false;

        /// <summary>
        /// Takes the line width from the caller; a null pedido throws on Clone.
        /// </summary>
        public DocCreator(Mireria.DataManager.Modelo.Pedido pedido, Mireria.DataManager.Modelo.Empresa empresa, int QuantidadeCaracteresImprimiveis)
        {
            this.pedido = (Mireria.DataManager.Modelo.Pedido)pedido.Clone();
            this.empresa = empresa;
            this.mQuantdadeCaracteresImprimiveis = QuantidadeCaracteresImprimiveis;
            this.document = new List<LinhaImpressao>();
            this.documentCabecalho = new List<LinhaCabecalho>();
            this.documentCartao = new List<LinhaImpressao>();
        }

        /// <summary>
        /// Takes the line width from an Impressao built with TipoImpressao.NENHUM.
        /// </summary>
        public DocCreator(Mireria.DataManager.Modelo.Pedido pedido, Mireria.DataManager.Modelo.Empresa empresa)
        {
            this.pedido = (Mireria.DataManager.Modelo.Pedido)pedido.Clone();
            this.empresa = empresa;
            this.mQuantdadeCaracteresImprimiveis = new PrintManager.PrintManager.Impressao(Mireria.Configuracao.Enuns.TipoImpressao.NENHUM).QuantidadeCaracteresImprimiveis;
            this.document = new List<LinhaImpressao>();
            this.documentCabecalho = new List<LinhaCabecalho>();
            this.documentCartao = new List<LinhaImpressao>();
        }

        /// <summary>
        /// Fills body and header through Create, then adds TEF card slips from two sources:
        /// pedido.TransacoesTefOn, and payment transactions when interactive TEF is on.
        /// </summary>
        public void CreateDocument()
        {
            Create();

            // If documentCartao already holds slips, a second call on the same instance returns
            // here instead of appending every slip again.
            if (documentCartao.Any())
            {
                return;
            }

            int QuantidadeVias = MireriaConfig.TEF_QTD_VIAS;
            // The loop runs QuantidadeVias - 1 times, so a setting of 1 is raised to 2 to get one
            // pass. A setting of 3 gives two passes, and every slip is added twice. A setting of 0
            // or less gives no passes.
            QuantidadeVias = MireriaConfig.TEF_QTD_VIAS == 1 ? MireriaConfig.TEF_QTD_VIAS + 1 : MireriaConfig.TEF_QTD_VIAS;
            for (int i = 0; i < QuantidadeVias - 1; i++)
            {
                // Both this block and the interactive TEF block below can run in the same pass,
                // each adding its own slips.
                if (pedido.TransacoesTefOn != null)
                {
                    Font font = new Font("Courier New", 7);
                    Font fonteEstilo = new Font(font, FontStyle.Regular);
                    FormatacaoLinhaImpressao formatacao = new FormatacaoLinhaImpressao();
                    formatacao.Fonte = fonteEstilo;
                    formatacao.Estilo = FontStyle.Regular;

                    if (pedido.TransacoesTefOn.Count > 0)
                    {
                        foreach (var transacao in pedido.TransacoesTefOn)
                        {
                            if (transacao.ViaCliente != null)
                            {
                                if (transacao.ViaCliente.Count > 0)
                                {
                                    List<string> list = new List<string>();
                                    foreach (var item in transacao.ViaCliente)
                                        list.Add(item != null ? item.ToString().Replace("\n", string.Empty) : null);

                                    // Each item has its own '\n' removed and the items are then
                                    // joined with '\n', so every item prints as exactly one line.
                                    // For example, ["A\n", "B"] becomes "A\nB". A null item joins
                                    // as empty text. The Count > 0 check keeps Aggregate from
                                    // throwing on an empty list.
                                    viaCliente = list.Aggregate((a, b) => a + "\n" + b);
                                    if (documentCartao == null) documentCartao = new List<LinhaImpressao>();
                                    documentCartao.Add(new LinhaImpressao() { Texto = viaCliente, Formatacao = formatacao });
                                }
                            }

                            if (transacao.ViaEstabelecimento != null)
                            {
                                if (transacao.ViaEstabelecimento.Count > 0)
                                {
                                    List<string> list = new List<string>();
                                    foreach (var item in transacao.ViaEstabelecimento)
                                        list.Add(item != null ? item.ToString().Replace("\n", string.Empty) : null);

                                    viaEstab = list.Aggregate((a, b) => a + "\n" + b);
                                    if (documentCartao == null) documentCartao = new List<LinhaImpressao>();
                                    documentCartao.Add(new LinhaImpressao() { Texto = viaEstab, Formatacao = formatacao });
                                }
                            }
                        }
                    }
                }
                // Uses only payments whose Transacao is not null, and expects pedido.Pagamentos to
                // be non-null. The client copy and the establishment copy are joined the same way
                // as above and added in that order.
                if (MireriaConfig.TEF_Interativo_Ativado)
                {
                    Font font = new Font("Courier New", 7);
                    Font fonteEstilo = new Font(font, FontStyle.Regular);
                    FormatacaoLinhaImpressao formatacao = new FormatacaoLinhaImpressao();
                    formatacao.Fonte = fonteEstilo;
                    formatacao.Estilo = FontStyle.Regular;

                    foreach (Pagamento pagamento in pedido.Pagamentos.Where(p => p.Transacao != null).ToList())
                    {
                        if (pagamento.Transacao.ViaCliente != null)
                        {
                            if (pagamento.Transacao.ViaCliente.Count > 0)
                            {
                                List<string> list = new List<string>();
                                foreach (object item in pagamento.Transacao.ViaCliente)
                                {
                                    string itemStr = item != null ? item.ToString().Replace("\n", string.Empty) : null;
                                    list.Add(itemStr);
                                }

                                viaCliente = list.Aggregate((a, b) => a + "\n" + b);
                                if (documentCartao == null) documentCartao = new List<LinhaImpressao>();
                                documentCartao.Add(new LinhaImpressao() { Texto = viaCliente, Formatacao = formatacao });
                            }
                        }

                        if (pagamento.Transacao.ViaEstabelecimento != null)
                        {
                            if (pagamento.Transacao.ViaEstabelecimento.Count > 0)
                            {
                                List<string> list = new List<string>();
                                foreach (object item in pagamento.Transacao.ViaEstabelecimento)
                                {
                                    string itemStr = item != null ? item.ToString().Replace("\n", string.Empty) : null;
                                    list.Add(itemStr);
                                }

                                viaEstab = list.Aggregate((a, b) => a + "\n" + b);
                                if (documentCartao == null) documentCartao = new List<LinhaImpressao>();
                                documentCartao.Add(new LinhaImpressao() { Texto = viaEstab, Formatacao = formatacao });
                            }
                        }
                    }
                }
            }

        }

        /// <summary>
        /// Loads the mplus font from the Fonte folder beside the executing assembly. Families[0]
        /// needs that file to load, or it throws. The regular, bold and smaller QR formats are all
        /// built from that font.
        /// </summary>
        public void CreateDocumentCancelamento()
        {
            PrivateFontCollection pfc = new PrivateFontCollection();

            pfc.AddFontFile(Path.Combine(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location), "Fonte") + "\\mplus-1m-medium.ttf");

            Font font = new Font(pfc.Families[0], 7);
            Font fonteEstilo = new Font(font, FontStyle.Regular);
            FormatacaoLinhaImpressao formatacao = new FormatacaoLinhaImpressao();
            formatacao.Fonte = fonteEstilo;
            formatacao.Estilo = FontStyle.Regular;

            FormatacaoLinhaImpressao formatacaoBold = new FormatacaoLinhaImpressao();
            formatacaoBold.Fonte = fonteEstilo;
            formatacaoBold.Estilo = FontStyle.Bold;

            Font fontQRCode = new Font(pfc.Families[0], 5);
            Font fonteEstiloQRCode = new Font(fontQRCode, FontStyle.Regular);
            FormatacaoLinhaImpressao formatacaoQRCode = new FormatacaoLinhaImpressao();
            formatacaoQRCode.Fonte = fonteEstiloQRCode;
            formatacaoQRCode.Estilo = FontStyle.Regular;


            // A 58 mm roll forces 36 columns; otherwise the configured width is used for every
            // wrap and separator below.
            int largura = mQuantdadeCaracteresImprimiveis;
            if (MireriaConfig.NFCe_Imprimir_Bobina_58mm)
            {
                largura = 36;
            }



            StringBuilder txtCabecalho = new StringBuilder();
            foreach (string txt in Tools.DividirString(empresa.RazaoSocial.PadRight(20), largura))
                txtCabecalho.AppendLine(txt);

            txtCabecalho.AppendLine("CNPJ:" + (empresa.CNPJ).PadRight(20));
            txtCabecalho.AppendLine("IE: " + empresa.IE);
            if (!String.IsNullOrEmpty(empresa.IM))
                txtCabecalho.AppendLine("IM: " + empresa.IM);

            // Appending at each part's Length gives "Endereco Numero Bairro-Cidade-UF", for
            // example "Rua A 10 Centro-Cidade-SP". The result is wrapped to the width as bold
            // header lines. Any null part throws.
            StringBuilder enderecoEmpresa = new StringBuilder();
            enderecoEmpresa.Append(empresa.Endereco.Insert(empresa.Endereco.Length, " "));
            enderecoEmpresa.Append(empresa.Numero.Insert(empresa.Numero.Length, " "));
            enderecoEmpresa.Append(empresa.Bairro.Insert(empresa.Bairro.Length, "-"));
            enderecoEmpresa.Append(empresa.Cidade.Insert(empresa.Cidade.Length, "-"));
            enderecoEmpresa.Append(empresa.UF.ToString());

            foreach (string txt in Tools.DividirString(enderecoEmpresa.ToString(), largura))
                documentCabecalho.Add(new LinhaCabecalho() { Texto = txt, Formatacao = formatacaoBold });

            if (!String.IsNullOrEmpty(empresa.Fone))
                documentCabecalho.Add(new LinhaCabecalho() { Texto = "Fone: " + empresa.Fone, Formatacao = formatacaoBold });


            // A dashed rule as wide as the line, for example 36 dashes on a 58 mm roll.
            StringBuilder linha = new StringBuilder();
            linha.Append(new string('-', largura));
            document.Add(new LinhaImpressao() { Texto = linha.ToString(), Formatacao = formatacao });

            string txtTipoDocumento;
            // The cupom title is used only when SAT is off and NFCe_TipoEmissao is 9; every other
            // case prints the NFC-e title.
            if (!MireriaConfig.SAT_Ativado && MireriaConfig.NFCe_TipoEmissao == 9)
                txtTipoDocumento = "DADOS DO CUPOM FISCAL ELETRÔNICO DE CANCELAMENTO";
            else
                txtTipoDocumento = "DADOS DA NFC-e DE CANCELAMENTO";

            foreach (string txt in Tools.DividirString(txtTipoDocumento, largura))
                document.Add(new LinhaImpressao() { Texto = txt, Formatacao = formatacaoBold });

            // Parses NFCe_Data when present and falls back to HoraVenda otherwise; a value that
            // does not parse throws.
            DateTime dataHoraEmissao = pedido.NFCe_Data == null ? pedido.HoraVenda : DateTime.Parse(pedido.NFCe_Data);
            document.Add(new LinhaImpressao() { Texto = "Data Emissão " + dataHoraEmissao.ToString(), Formatacao = formatacao });
            document.Add(new LinhaImpressao() { Texto = string.Format("Numero/Serie {0}/{1}", pedido.NFCe_NRO, pedido.NFCe_Serie), Formatacao = formatacao });

            // Strips "CFe", then inserts a space at positions 4, 9, 14 and so on up to 54. The
            // extra i++ skips the space just added. A 44-character key gets 11 insertions: 11
            // groups of 4 separated by spaces, plus a trailing space from the last insert at the
            // end. A key shorter than 44 characters makes Insert throw.
            string chaveAcesso = pedido.NFCe_Chave.Replace("CFe", string.Empty);
            for (int i = 4; i < 55; i += 4)
            {
                chaveAcesso = chaveAcesso.Insert(i, " ");
                i++;
            }

            foreach (string txt in Tools.DividirString(chaveAcesso, largura))
                document.Add(new LinhaImpressao() { Texto = txt, Formatacao = formatacaoBold });

            QRCodeEncoder qrcode = new QRCodeEncoder();
            qrcode.QRCodeEncodeMode = QRCodeEncoder.ENCODE_MODE.BYTE;
            int qrcodeScale = 2;
            qrcode.QRCodeScale = qrcodeScale;
            int version = 15;
            qrcode.QRCodeVersion = version;
            qrcode.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.M;

            // Regenerates the fiscal document from pedido to get the QR code version, then builds
            // the SEFAZ QR content from the key and digest. The line carries only that QR content,
            // with Ignorar alignment.
            var r = ApiFiscalNFeManager.Emissao.Core.GerarDocumentoFiscal(ref pedido);
            var urlSefaz = Util.CapturarConteudoQRCodeSefaz(r,(NFeManager.Integracao.Models.Enums.enumTipoAmbientes)MireriaConfig.NFCe_TipoAmbiente, pedido.NFCe_Chave, pedido.NFCe_DigestValue, r.VersaoImpressaoQrCodeNFCe, false);
            document.Add(new LinhaImpressao()
            {
                QRCode = urlSefaz,
                Formatacao = formatacao,
                Alinhamento = PrintManager.PrintManager.Enums.TipoAlinhamento.Ignorar
            });
        }

        /// <summary>
        /// Resets only the body and header lists, so repeated calls do not accumulate those lines.
        /// </summary>
        private void Create()
        {
            document = new List<LinhaImpressao>();
            documentCabecalho = new List<LinhaCabecalho>();

            // Core.Empresa is static and shared by every caller; it is set to this instance's
            // company before the fiscal document is generated.
            if (DadosImpressao == null)
            {
                ApiFiscalNFeManager.Emissao.Core.Empresa = empresa;
                var req = ApiFiscalNFeManager.Emissao.Core.GerarDocumentoFiscal(ref pedido);
                // Contingencia is true for every status except Autorizado_posterior.
                var ret = new NFeManager.Integracao.Models.RetEventos()
                {
                    ChaveAcesso = pedido.NFCe_Chave,
                    DigestValueRetorno = ApiFiscalNFeManager.Emissao.Core.DigestValueImpressao(pedido),
                    Contingencia = pedido.NFCe_Status != StatusNFCe.Autorizado_posterior,
                    DataHoraRetornoSucesso = null,
                    ProtocoloRetorno = pedido.NFCe_Protocolo
                };

                // With no emission date, stamps the current local time with its UTC offset on
                // pedido. The Parse below then always has a value, and later reads of NFCe_Data
                // see the same date.
                if (string.IsNullOrEmpty(pedido.NFCe_Data))
                    pedido.NFCe_Data = DateTime.Now.ToString("yyyy-MM-ddTHH:mm:sszzz");

                ret.DataHoraRetornoSucesso = DateTime.Parse(pedido.NFCe_Data);
                var danfe = new NFeManager.Impressao.ImpressaoNFCe(Printer.GetImpressora(), mQuantdadeCaracteresImprimiveis);
                // The two checks are exclusive, so exactly one generator runs: the reduced DANFE
                // when configured, the full one otherwise.
                if (MireriaConfig.NFCe_DanfeReduzido)
                    DadosImpressao = danfe.GerarImpressaoDanfeReduzida(req, ret, MireriaConfig.NFCe_TipoAmbiente, ApiFiscalNFeManager.Emissao.Core.getObservacaoAdicional(pedido), null, !ViaEstabelecimento, null);

                if (!MireriaConfig.NFCe_DanfeReduzido)
                    DadosImpressao = danfe.GerarImpressaoDanfe(req, ret, MireriaConfig.NFCe_TipoAmbiente, ApiFiscalNFeManager.Emissao.Core.getObservacaoAdicional(pedido), null, !ViaEstabelecimento, null);
            }

            // Converts the generated body and header lines into PrintManager types.
            document.AddRange(ConverLinhaImpressao(DadosImpressao.dadosGerais));
            documentCabecalho.AddRange(ConvertLinhaCabecalho(DadosImpressao.dadosCabecalho));
        }

        /// <summary>
        /// Returns null rather than an empty list when no item is on promotion; otherwise returns a
        /// title line followed by one line per product.
        /// </summary>
        public List<LinhaImpressao> CriarDocumentoPromocao()
        {
            // Filtra todos os itens que estão em promoção
            List<Mireria.DataManager.Modelo.PedidoItem> itensEmPromocao = pedido.Itens.Where(e => e.Mercadoria.EmPromocao()).ToList();

            if (!itensEmPromocao.Any())
                return null;

            List<LinhaImpressao> documentoPromocao = new List<LinhaImpressao>();

            Font font = new Font("Courier New", 7);
            Font fonteEstilo = new Font(font, FontStyle.Regular);

            string text = "Itens em promoção";
            FormatacaoLinhaImpressao formatacao = new FormatacaoLinhaImpressao();
            formatacao.Fonte = fonteEstilo;
            formatacao.Estilo = FontStyle.Regular;
            documentoPromocao.Add(new LinhaImpressao() { Texto = text, Formatacao = formatacao });

            // Itens só podem vir uma vez mesmo que a quantidade seja maior que 1
            List<Mireria.DataManager.Modelo.PedidoItem> itensEmPromocaoAgrupado = itensEmPromocao.GroupBy(item => item.MercadoriaID)
                                            .Select(newItem => newItem.First())
                                            .ToList();

            // Prices use the current culture's currency format. Under pt-BR a product at 10 on
            // promotion at 8 prints "Bolo de R$ 10,00 por R$ 8,00".
            foreach (Mireria.DataManager.Modelo.PedidoItem item in itensEmPromocaoAgrupado)
            {
                string itemPromocaoTexto = string.Format("{0} de {1:C} por {2:C}", item.Mercadoria.Descricao, item.Mercadoria.PrecoVenda, item.Mercadoria.PromocaoPreco);
                documentoPromocao.Add(new LinhaImpressao() { Texto = itemPromocaoTexto, Formatacao = formatacao });
            }

            return documentoPromocao;
        }

        /// <summary>
        /// Copies alignment, formatting and text of each header line one to one; a null list
        /// throws.
        /// </summary>
        private List<LinhaCabecalho> ConvertLinhaCabecalho(List<Mireria.PrintManager.Documentos.LinhaCabecalho> linhaCabecalho)
        {
            List<LinhaCabecalho> linhaCabecalhos = new List<LinhaCabecalho>();
            foreach (var item in linhaCabecalho)
            {
                LinhaCabecalho l = new LinhaCabecalho();
                l.Alinhamento = ConvertAlinhamento(item.Alinhamento);
                l.Formatacao = ConvertFormatacao(item.Formatacao);
                l.Texto = item.Texto;
                linhaCabecalhos.Add(l);
            }

            return linhaCabecalhos;
        }

        /// <summary>
        /// Copies each body line's alignment, barcode, formatting, image, QR content and text; the
        /// order of lines is kept.
        /// </summary>
        private List<LinhaImpressao> ConverLinhaImpressao(List<Mireria.PrintManager.Documentos.LinhaImpressao> mListaImpressao)
        {
            List<LinhaImpressao> list = new List<LinhaImpressao>();
            foreach (var item in mListaImpressao)
            {
                LinhaImpressao l = new LinhaImpressao();
                l.Alinhamento = ConvertAlinhamento(item.Alinhamento);
                l.BarCode = item.BarCode;
                l.Formatacao = ConvertFormatacao(item.Formatacao);
                l.Imagem = item.Imagem;
                l.QRCode = item.QRCode;
                l.Texto = item.Texto;
                list.Add(l);
            }
            return list;
        }

        /// <summary>
        /// Keeps the style and falls back to Courier New 7 when the source line has no font.
        /// </summary>
        private FormatacaoLinhaImpressao ConvertFormatacao(Mireria.PrintManager.Documentos.FormatacaoLinhaImpressao formatacao)
        {
            FormatacaoLinhaImpressao formatacaoLinha = new FormatacaoLinhaImpressao();
            formatacaoLinha.Estilo = formatacao.Estilo;
            if (formatacao.Fonte == null)
            {
                formatacaoLinha.Fonte = new Font("Courier New", 7);
            }
            else
            {
                formatacaoLinha.Fonte = formatacao.Fonte;
            }
            return formatacaoLinha;
        }

        /// <summary>
        /// Maps each alignment by name; any value outside the four known ones becomes Centro.
        /// </summary>
        private PrintManager.PrintManager.Enums.TipoAlinhamento ConvertAlinhamento(Mireria.PrintManager.Enums.TipoAlinhamento alinhamento)
        {
            switch (alinhamento)
            {
                case Mireria.PrintManager.Enums.TipoAlinhamento.Direita:
                    return PrintManager.PrintManager.Enums.TipoAlinhamento.Direita;
                case Mireria.PrintManager.Enums.TipoAlinhamento.Esquerda:
                    return PrintManager.PrintManager.Enums.TipoAlinhamento.Esquerda;
                case Mireria.PrintManager.Enums.TipoAlinhamento.Ignorar:
                    return PrintManager.PrintManager.Enums.TipoAlinhamento.Ignorar;
                case Mireria.PrintManager.Enums.TipoAlinhamento.Centro:
                    return PrintManager.PrintManager.Enums.TipoAlinhamento.Centro;
                default:
                    return PrintManager.PrintManager.Enums.TipoAlinhamento.Centro;
            }
        }

        /// <summary>
        /// Splits on '\n' only, so "a\n\nb" gives ["a", "", "b"] and any '\r' stays in the pieces.
        /// Null or empty text gives an empty list.
        /// </summary>
        public List<string> GetListaTexto(string texto)
        {
            List<string> lista = new List<string>();
            if (!string.IsNullOrEmpty(texto))
            {
                texto.Split(new char[1] { '\n' }).ToList().ForEach(e => lista.Add(e));
            }

            return lista;
        }

        #region IDisposable Support
        /// <summary>
        /// Clears the lists and suppresses the finalizer. The disposed flag turns any later call
        /// into a no-op.
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// The finalizer path only sets the flag, because the lists are touched only when disposing
        /// is true.
        /// </summary>
        ~DocCreator()
        {
            Dispose(false);
        }
        #endregion

        protected virtual void Dispose(bool disposing)
        {
            if (disposed)
                return;
            if (disposing)
            {
                if (document != null)
                    document.Clear();
                if (documentCartao != null)
                    documentCartao.Clear();
                if (documentCabecalho != null)
                    documentCabecalho.Clear();
            }

            disposed = true;
        }

    }
}
