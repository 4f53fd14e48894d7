/*
 * Builds the printable layout of a sale receipt (NFC-e, or the SAT coupon when SAT is enabled),
 * its cancellation receipt and the TEF card slips as lists of formatted lines for a printer
 * component. Header text goes to documentCabecalho, the body to document and card slips to
 * documentCartao. CreateDocument runs Create and then appends the slips.
 * CreateDocumentCancelamento fills the same lists on its own. Both build QR content through
 * URLCreator. The state code cUF that prefixes the cancellation QR URL is set only by Create, so
 * the call order on an instance matters.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using PrintManager.Util;
using System.Drawing;
using System.Drawing.Text;
using Mireria.DataManager.Modelo;
using PrintManager.PrintManager.Enums;
using System.IO;
using System.Reflection;
using Mireria.DataManager.ModeloTEF;
using Mireria.Configuracao;
using ThoughtWorks.QRCode.Codec;

using CustomExtensions;
using PrintManager;

namespace Mireria.ApiFiscal.DocumentCreator
{
    /// <summary>
    /// The pedido and empresa fields used throughout are inherited from BaseDocument and assigned
    /// by the constructors.
    /// </summary>
    public class DocCreator : BaseDocument
    {
        /// <summary>
        /// Holds the joined text of the most recent customer slip. Each slip is also appended to
        /// documentCartao, so this field only reflects the last one processed.
        /// </summary>
        private string viaCliente;
        private string viaEstab;
        /// <summary>
        /// Two-digit state code derived from the company's city code in Create's non-SAT path. It
        /// stays 0 until then, and CreateDocumentCancelamento reads it for the QR URL prefix.
        /// </summary>
        private int cUF;
        private const int LIMITE_POR_PAGINA = 100;
        /// <summary>
        /// Printable characters per line. Full-width separators use it as is, while Create
        /// subtracts 20 from it for item and total text.
        /// </summary>
        private int mQuantdadeCaracteresImprimiveis;
        public List<LinhaImpressao> document { get; private set; }
        /// <summary>
        /// Card slip lines. It stays null until CreateDocument finds a non-empty slip, so readers
        /// must handle null.
        /// </summary>
        public List<LinhaImpressao> documentCartao { get; private set; }

        /// <summary>
        /// Header lines kept apart from the body so the printer side can lay them out separately.
        /// </summary>
        public List<LinhaCabecalho> documentCabecalho { get; private set; }

        public DocCreator(Pedido pedido, Empresa empresa, int QuantidadeCaracteresImprimiveis)
        {
            this.pedido = (Pedido)pedido.Clone();
            this.empresa = empresa;
            // Unlike the other constructor, this one does not pass the width to the base class;
            // Create does that itself before building blocks.
            mQuantdadeCaracteresImprimiveis = QuantidadeCaracteresImprimiveis;
            document = new List<LinhaImpressao>();
            documentCabecalho = new List<LinhaCabecalho>();
        }
        public DocCreator(Pedido pedido, Empresa empresa)
        {
            this.pedido = (Pedido)pedido.Clone();
            this.empresa = empresa;
            // The width comes from the printer configuration for the sale-note print type and is
            // then pushed to the base class.
            mQuantdadeCaracteresImprimiveis = new PrintManager.PrintManager.Impressao(Mireria.Configuracao.Enuns.TipoImpressao.NotaVenda).QuantidadeCaracteresImprimiveis;
            document = new List<LinhaImpressao>();
            documentCabecalho = new List<LinhaCabecalho>();
            SetQuantidadeCaracteresImprimiveis(mQuantdadeCaracteresImprimiveis);
        }

		
		/// <summary>
		/// Builds the receipt body through Create, then appends card slips from two independent
		/// sources: stored TEF transactions and, when interactive TEF is on, payment transactions.
		/// Both sources can contribute in the same pass.
		/// </summary>
		public void CreateDocument()
		{
			Create();
            int qtdVias = Mireria.Configuracao.MireriaConfig.TEF_QTD_VIAS;
            // Traced: a configured 1 becomes 2 and the loop runs once; 2 runs once; 3 runs twice;
            // 0 or a negative value runs no pass, so no slips are added.
            qtdVias = Mireria.Configuracao.MireriaConfig.TEF_QTD_VIAS == 1 ? Mireria.Configuracao.MireriaConfig.TEF_QTD_VIAS + 1 : Mireria.Configuracao.MireriaConfig.TEF_QTD_VIAS;
            // Each pass appends a full set of slips again, so every pass after the first adds
            // duplicate copies of the same slips.
            for (int i = 0; i < qtdVias - 1; i++)
            {
                if(pedido.TransacoesTefOn != null)
                {
                    System.Drawing.Font fontArialNormal = new System.Drawing.Font("Courier New", 7);
                    Font myFontArialNormal = new Font(fontArialNormal, FontStyle.Regular);
                    FormatacaoLinhaImpressao FormatArialNormal = new FormatacaoLinhaImpressao();
                    FormatArialNormal.Fonte = myFontArialNormal;
                    FormatArialNormal.Estilo = FontStyle.Regular;

                    if (pedido.TransacoesTefOn.Count > 0)
                    {
                        foreach (TransacaoTD transacaoTD in pedido.TransacoesTefOn)
                        {
                            if(transacaoTD.ViaCliente != null)
                            {
                                if(transacaoTD.ViaCliente.Count > 0)
                                {
                                    List<string> listTitle = new List<string>();
                                    foreach(var title in transacaoTD.ViaCliente)
                                    {
                                        // Embedded newlines are stripped so that each entry
                                        // becomes exactly one printed line. Null entries stay null
                                        // and join as empty text, because string concatenation
                                        // treats null as empty.
                                        listTitle.Add(title != null ? title.ToString().Replace("\n", String.Empty) : null); 
                                    }
                                    // Aggregate throws on an empty list, so it relies on the Count
                                    // > 0 check. For example, entries "A\n" and "B" join to
                                    // "A\nB".
                                    viaCliente = listTitle.Aggregate((a, b) => a + "\n" + b);
                                    if (documentCartao == null) documentCartao = new List<LinhaImpressao>();
                                    documentCartao.Add(new LinhaImpressao() { Texto = viaCliente, Formatacao = FormatArialNormal });
                                }
                            }

                            if(transacaoTD.ViaEstabelecimento != null)
                            {
                                if(transacaoTD.ViaEstabelecimento.Count > 0)
                                {
                                    List<string> listTitle = new List<string>();
                                    foreach (var title in transacaoTD.ViaEstabelecimento)
                                    {
                                        listTitle.Add(title != null ? title.ToString().Replace("\n", String.Empty) : null);

                                    }
                                    viaEstab = listTitle.Aggregate((a, b) => a + "\n" + b);
                                    if (documentCartao == null) documentCartao = new List<LinhaImpressao>();
                                    documentCartao.Add(new LinhaImpressao() { Texto = viaEstab, Formatacao = FormatArialNormal });
                                }
                            }
                        }
                    }
                    
                }
                // These slips come from payments carrying a Transacao and do not depend on
                // TransacoesTefOn, so both blocks may add slips for the same sale.
                if (Mireria.Configuracao.MireriaConfig.TEF_Interativo_Ativado)
                {
                    System.Drawing.Font fontArialNormal = new System.Drawing.Font("Courier New", 7);
                    Font myFontArialNormal = new Font(fontArialNormal, FontStyle.Regular);
                    FormatacaoLinhaImpressao FormatArialNormal = new FormatacaoLinhaImpressao();
                    FormatArialNormal.Fonte = myFontArialNormal;
                    FormatArialNormal.Estilo = FontStyle.Regular;
                    foreach (Pagamento pagamento in pedido.Pagamentos.Where(p=>p.Transacao!=null).ToList())
                    {
                        if (pagamento.Transacao.ViaCliente != null)
                        {
                            if (pagamento.Transacao.ViaCliente.Count > 0)
                            {
                                List<string> listTitle = new List<string>();
                                foreach (var title in pagamento.Transacao.ViaCliente)
                                {
                                    listTitle.Add(title != null ? title.ToString().Replace("\n", String.Empty) : null);
                                }
                                viaCliente = listTitle.Aggregate((a, b) => a + "\n" + b);
                                if (documentCartao == null) documentCartao = new List<LinhaImpressao>();
                                documentCartao.Add(new LinhaImpressao() { Texto = viaCliente, Formatacao = FormatArialNormal });
                            }
                        }

                        if (pagamento.Transacao.ViaEstabelecimento != null)
                        {
                            if (pagamento.Transacao.ViaEstabelecimento.Count > 0)
                            {
                                List<string> listTitle = new List<string>();
                                foreach (var title in pagamento.Transacao.ViaEstabelecimento)
                                {
                                    listTitle.Add(title != null ? title.ToString().Replace("\n", String.Empty) : null);

                                }
                                viaEstab = listTitle.Aggregate((a, b) => a + "\n" + b);
                                if (documentCartao == null) documentCartao = new List<LinhaImpressao>();
                                documentCartao.Add(new LinhaImpressao() { Texto = viaEstab, Formatacao = FormatArialNormal });
                            }
                        }
                    }
                }
            }
			
		}

        /// <summary>
        /// Builds the cancellation receipt. The header goes to documentCabecalho, and the title,
        /// emission date, grouped access key and QR code line go to document.
        /// </summary>
        public void CreateDocumentCancelamento()
        {
            PrivateFontCollection pfc = new PrivateFontCollection();
            // The font file must exist in a "Fonte" folder beside the executing assembly, because
            // Families[0] below assumes the file was loaded.
            pfc.AddFontFile(Path.Combine(Path.GetDirectoryName(
                Assembly.GetExecutingAssembly().Location), "Fonte") + "\\" + "mplus-1m-medium.ttf");

            System.Drawing.Font fontNormal = new System.Drawing.Font(pfc.Families[0], 7);
            Font myFontNormal = new Font(fontNormal, FontStyle.Regular);
            FormatacaoLinhaImpressao fmtNormal = new FormatacaoLinhaImpressao();
            fmtNormal.Fonte = myFontNormal;
            fmtNormal.Estilo = FontStyle.Regular;
            FormatacaoLinhaImpressao fmtBold = new FormatacaoLinhaImpressao();
            fmtBold.Fonte = myFontNormal;
            fmtBold.Estilo = FontStyle.Bold;

            System.Drawing.Font fontQRCode = new System.Drawing.Font(pfc.Families[0], 5);
            Font myFontQRCode = new Font(fontQRCode, FontStyle.Regular);

            FormatacaoLinhaImpressao fmtImagemQRCode = new FormatacaoLinhaImpressao();
            fmtImagemQRCode.Fonte = myFontQRCode;
            fmtImagemQRCode.Estilo = FontStyle.Regular;

            int width = 0;
            int height = 0;

            int MAXCARACTERE = mQuantdadeCaracteresImprimiveis;

            StringBuilder bloco1 = new StringBuilder();
            // The company name is padded to at least 20 characters and then split into chunks of
            // at most MAXCARACTERE, one per line.
            foreach (var text in Tools.DividirString(empresa.RazaoSocial.PadRight(20), MAXCARACTERE))
            {
                bloco1.AppendLine(text);
            }
            bloco1.AppendLine("CNPJ:" + empresa.CNPJ.PadRight(20));
            bloco1.AppendLine("IE: " + empresa.IE);
            if (!String.IsNullOrEmpty(empresa.IM))
            {
                bloco1.AppendLine("IM: " + empresa.IM);
            }
            documentCabecalho.Add(new LinhaCabecalho() { Texto = bloco1.ToString(), Formatacao = fmtBold });
            StringBuilder bloco1_1 = new StringBuilder();
            // Inserting at Length appends, so the line reads like "Street 10 District-City-UF"
            // before it is wrapped to the line width.
            bloco1_1.Append(empresa.Endereco.Insert(empresa.Endereco.Length, " "));
            bloco1_1.Append(empresa.Numero.Insert(empresa.Numero.Length, " "));
            bloco1_1.Append(empresa.Bairro.Insert(empresa.Bairro.Length, "-"));
            bloco1_1.Append(empresa.Cidade.Insert(empresa.Cidade.Length, "-"));
            bloco1_1.Append(empresa.UF.ToString());
            foreach (var text in Tools.DividirString(bloco1_1.ToString(), MAXCARACTERE))
            {
                documentCabecalho.Add(new LinhaCabecalho() { Texto = text, Formatacao = fmtBold });
            }
            if (!String.IsNullOrEmpty(empresa.Fone))
            {
                documentCabecalho.Add(new LinhaCabecalho() { Texto = "Fone: " + empresa.Fone, Formatacao = fmtBold });
            }
            StringBuilder bloco1_2 = new StringBuilder();
            bloco1_2.Append(new string('-', MAXCARACTERE));
            document.Add(new LinhaImpressao() { Texto = bloco1_2.ToString(), Formatacao = fmtNormal });

            StringBuilder bloco2 = new StringBuilder();
            string _accessKey = pedido.NFCe_Chave.Substring(34, 6);
            // The cancellation title depends on whether SAT is enabled. Without SAT the NFC-e
            // title is printed.
            if (Mireria.Configuracao.MireriaConfig.SAT_Ativado)
            {
                string titulo = "DADOS DO CUPOM FISCAL ELETRÔNICO DE CANCELAMENTO";
                document.Add(new LinhaImpressao() { Texto = titulo, Formatacao = fmtBold, Alinhamento = TipoAlinhamento.Centro });
            }
            else
            {
                string titulo = "DADOS DA NFC-e DE CANCELAMENTO";
                document.Add(new LinhaImpressao() { Texto = titulo, Formatacao = fmtBold, Alinhamento = TipoAlinhamento.Centro });
            }
            // The stored NFC-e date string is parsed when present; otherwise the sale time is
            // used.
            DateTime dateTimeCriacao = pedido.NFCe_Data == null ? pedido.HoraVenda : DateTime.Parse(pedido.NFCe_Data);
            document.Add(new LinhaImpressao() { Texto = "Data Emissão" + dateTimeCriacao.ToString(), Formatacao = fmtNormal, Alinhamento = TipoAlinhamento.Centro });
            // The "CFe" marker is removed so that only the numeric key is grouped.
            string chave = pedido.NFCe_Chave.Replace("CFe", string.Empty);
            // The loop inserts a space at 4, 9, 14 … 54, so a 44-character key prints as 11 groups
            // of four with a trailing space. A shorter key makes Insert throw once the index
            // passes the string's length.
            for (int chaveCount = 4; chaveCount < 55; chaveCount += 4)
            {
                chave = chave.Insert(chaveCount, " ");
                chaveCount += 1;
            }
            bloco2.AppendLine(chave);
            document.Add(new LinhaImpressao() { Texto = bloco2.ToString(), Formatacao = fmtNormal, Alinhamento = TipoAlinhamento.Centro });

            #region QrCode
            QRCodeEncoder qrCodeEncoder = new QRCodeEncoder();
            qrCodeEncoder.QRCodeEncodeMode = QRCodeEncoder.ENCODE_MODE.BYTE;
            int QRCodeScale = 2;
            qrCodeEncoder.QRCodeScale = QRCodeScale;
            int versionQR = 15;
            qrCodeEncoder.QRCodeVersion = versionQR;
            qrCodeEncoder.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.L;
            string NCeAccessKey = pedido.NFCe_Chave;
            var TpAmb = Mireria.Configuracao.MireriaConfig.NFCe_TipoAmbiente;
            string CNPJCPFConsumidor = pedido.Cliente == null ? string.Empty : pedido.Cliente.CNPJ;
            // Uses the raw stored date string when present, otherwise the sale time's default
            // ToString text.
            string dhEmi = pedido.NFCe_Data == null ? pedido.HoraVenda.ToString() : pedido.NFCe_Data;
            // The amounts use the same ToFormatoDecimal2NFe format as Create.
            string vNF = pedido.ValorTotal.ToFormatoDecimal2NFe();
            string vICMS = pedido.ValorICMS.ToFormatoDecimal2NFe();
            // Unlike Create, this path passes the stored digest value and does not zero ICMS for
            // RegimeTributario 1.
            string DigestValue = pedido.NFCe_DigestValue;
            string idCSC = Mireria.Configuracao.MireriaConfig.NFCe_OrdemCSC;
            string csc = Mireria.Configuracao.MireriaConfig.NFCe_CSC;

            URLCreator creator = new URLCreator(NCeAccessKey, TpAmb.ToString(), CNPJCPFConsumidor,
                dhEmi, vNF, vICMS, DigestValue, idCSC, csc);

            string url = creator.getURL();
            // cUF is 0 unless Create ran earlier on this instance, so the URL prefix depends on
            // that call order.
            url = URLCreator.GetUrlByUF(cUF, false, TpAmb) + url;
            Image img = qrCodeEncoder.Encode(url);
            RectangleF rectangle = new RectangleF(width / 2 - img.Width / 2, 10 + height, img.Width, img.Height);

            // The line carries the URL text; the printer side is left to render the QR code from
            // it.
            document.Add(new LinhaImpressao() { QRCode = url, Formatacao = fmtNormal });

            height += img.Height;
            #endregion
        }

        private void Create()
		{
            // Items are renumbered 1..n in list order, cancelled ones included, so a skipped
            // cancelled item leaves a gap in the printed numbering.
            List<PedidoItem> itens = pedido.Itens;
            int idItem = 1;
            foreach (var Vendaitem in itens)
            {
                Vendaitem.ID = idItem;
                idItem++;
            }
            pedido.Itens = itens;
            System.Drawing.Font fontArialNormal = new System.Drawing.Font("Courier New", 7);
            Font myFontArialNormal = new Font(fontArialNormal, FontStyle.Regular);
			// The column width leaves 20 characters for values; for example, a 48-character
			// printer gives 28.
			int QuantidadeCaracteresImprimiveis = mQuantdadeCaracteresImprimiveis - 20;
			FormatacaoLinhaImpressao FormatArialNormal = new FormatacaoLinhaImpressao();
			FormatArialNormal.Fonte = myFontArialNormal;
            FormatArialNormal.Estilo = FontStyle.Regular;
			FormatacaoLinhaImpressao FormatArialBold = new FormatacaoLinhaImpressao();
			FormatArialBold.Fonte = myFontArialNormal;
            FormatArialBold.Estilo = FontStyle.Bold;

            System.Drawing.Font fontArialPequena = new System.Drawing.Font("Courier New", 5);
            Font myFontArialPequena = new Font(fontArialPequena, FontStyle.Regular);

            FormatacaoLinhaImpressao FormatArialPequena = new FormatacaoLinhaImpressao();
            FormatArialPequena.Fonte = myFontArialPequena;
            FormatArialPequena.Estilo = FontStyle.Regular;

			int width = 0;
			int height = 0;

			int MAXCARACTERE = mQuantdadeCaracteresImprimiveis;

            // The width is set on the base class before the Get* block builders run, since they
            // format against it.
            SetQuantidadeCaracteresImprimiveis(mQuantdadeCaracteresImprimiveis);
            StringBuilder bloco1 = GetBloco1();
            documentCabecalho.Add(new LinhaCabecalho() { 
                Texto = bloco1.ToString(), 
                Formatacao = FormatArialBold 
            });

            document.Add(new LinhaImpressao() { 
                Texto = GetBlocoMeio(MAXCARACTERE).ToString(), 
                Formatacao = FormatArialNormal
            });

	        StringBuilder bloco2 = GetBloco2(MireriaConfig.SAT_Ativado);
			document.Add(new LinhaImpressao()
			{
			    Texto = bloco2.ToString(),
			    Formatacao = FormatArialBold,
			    Alinhamento = TipoAlinhamento.Centro
			});

			document.Add(new LinhaImpressao() {
				Texto = new string('-', MAXCARACTERE),
				Formatacao = FormatArialNormal });

			StringBuilder bloco3 = new StringBuilder();
			bloco3.AppendLine(GetBloco3Colunas());
			bloco3.AppendLine(new string('-',MAXCARACTERE));
            
            List<PedidoItem> itensSemCancelado = new List<PedidoItem>();
            // Cancelled items are excluded from both the item listing and the discount block.
            foreach (var x in pedido.Itens.Where(x=>!x.Cancelado))
	           itensSemCancelado.Add(x);
            bloco3.Append(GetBloco3Itens(itensSemCancelado, QuantidadeCaracteresImprimiveis));
			bloco3.Append(new string('-',MAXCARACTERE));
			document.Add(new LinhaImpressao()
			{
			    Texto = bloco3.ToString(),
			    Formatacao = FormatArialPequena
			});

			// A null result means there is no discount block, so no line is added.
			StringBuilder bloco3_2 = GetBlocoDesconto(itensSemCancelado);
			if (bloco3_2 != null)
				document.Add(new LinhaImpressao()
				{
				    Texto = bloco3_2.ToString(),
					Formatacao = FormatArialPequena
				});
			
			document.Add(new LinhaImpressao()
			{
				Texto = GetTotalQuantidade(QuantidadeCaracteresImprimiveis),
				Formatacao = FormatArialBold,
				Alinhamento = TipoAlinhamento.Esquerda
			});

			document.Add(new LinhaImpressao()
			{
				Texto = GetTotalValorSubTotal(QuantidadeCaracteresImprimiveis),
				Formatacao = FormatArialBold,
				Alinhamento = TipoAlinhamento.Esquerda
			});
			// A null return means there is no surcharge, so the line is omitted.
			var stringAcrescimo = GetTotalAcrescimo(QuantidadeCaracteresImprimiveis);
			if (stringAcrescimo != null)
			{
				document.Add(new LinhaImpressao()
				{
					Texto = stringAcrescimo,
					Formatacao = FormatArialBold,
					Alinhamento = TipoAlinhamento.Esquerda
				});
			}
            // The discount total line is printed only when the order has a positive discount.
            if (pedido.DescontoValor > 0M)
			document.Add(new LinhaImpressao()
			{
				Texto = GetTotalDesconto(QuantidadeCaracteresImprimiveis),
				Formatacao = FormatArialBold,
				Alinhamento = TipoAlinhamento.Esquerda
			});

			document.Add(new LinhaImpressao()
			{
				Texto = GetTotalTotal(QuantidadeCaracteresImprimiveis),
				Formatacao = FormatArialBold,
				Alinhamento = TipoAlinhamento.Esquerda
			});

			document.Add(new LinhaImpressao()
			{
				Texto = GetTotalColunasForma(),
				Formatacao = FormatArialBold,
				Alinhamento = TipoAlinhamento.Esquerda
			});

			document.Add(new LinhaImpressao()
			{
				Texto = GetTotalForma(),
				Formatacao = FormatArialNormal,
				Alinhamento = TipoAlinhamento.Esquerda
			});

			decimal troco = pedido.Troco;
			// The change line appears only when change was given.
			if (troco > 0)
			{
				document.Add(new LinhaImpressao()
				{
					Texto = GetTotalTroco(),
					Formatacao = FormatArialNormal,
					Alinhamento = TipoAlinhamento.Esquerda
				});
			}

			document.Add(new LinhaImpressao()
			{
				Texto = GetTributos(MireriaConfig.SAT_Ativado, MAXCARACTERE).ToString(),
				Formatacao = FormatArialNormal
			});

			// A null emission-type text means there is no contingency or emission note to print.
			string StrTipoEmissao = GetBloco6TipoEmissao(MireriaConfig.SAT_Ativado);
			if (StrTipoEmissao != null)
				document.Add(new LinhaImpressao()
				{
				    Texto = StrTipoEmissao,
					Formatacao = FormatArialBold,
					Alinhamento = TipoAlinhamento.Centro
				});



			string url = null;
			// The NFC-e path prints the key, protocol data and state URL. The SAT path below
			// prints the key with a barcode instead.
			if (!MireriaConfig.SAT_Ativado)
			{
				StringBuilder bloco6_1 = new StringBuilder();
				document.Add(new LinhaImpressao()
				{
				    Texto = GetBloco6DadosNFCe(pedido).ToString(),
					Formatacao = FormatArialNormal,
					Alinhamento = TipoAlinhamento.Centro
				});

                // The state code is the first two digits of the company's city code; for example,
                // a code starting with 35 gives cUF 35. This also sets the field that the
                // cancellation path reads.
                cUF = Int32.Parse(empresa.CodigoCidade.ToString().Substring(0, 2));
                url = URLCreator.GetUrlByUF(cUF, false, MireriaConfig.NFCe_TipoAmbiente);

				bloco6_1 = new StringBuilder();
				string chaveAcesso = pedido.NFCe_Chave;
				// This uses the same grouping as in the cancellation path, and it needs at least
				// 44 characters in the key.
				for (int chaveCount = 4; chaveCount < 55; chaveCount += 4)
				{
					chaveAcesso = chaveAcesso.Insert(chaveCount, " ");
					chaveCount += 1;
				}
				bloco6_1.Append(chaveAcesso);
				// Without a stored date, the protocol block receives DateTime's default value,
				// unlike the SAT branch, which falls back to the sale time.
				DateTime dateTimeCriacao = pedido.NFCe_Data == null ? default(DateTime) : DateTime.Parse(pedido.NFCe_Data);
				document.Add(new LinhaImpressao()
				{
				    Texto = bloco6_1.ToString(),
					Formatacao = FormatArialNormal,
                    Alinhamento = TipoAlinhamento.Esquerda
				});
                
                document.Add(new LinhaImpressao()
                {
                    Texto = GetBloco6DadosProtocolo(dateTimeCriacao).ToString(),
                    Formatacao = FormatArialNormal,
                    Alinhamento = TipoAlinhamento.Esquerda
                });

                document.Add(new LinhaImpressao() {
                    Texto = new string('-', MAXCARACTERE),
                    Formatacao = FormatArialNormal
                });
			}
			else
			{
                document.Add(new LinhaImpressao()
                {
                    Texto = new string('-', MAXCARACTERE),
                    Formatacao = FormatArialNormal
                });
			}

			document.Add(new LinhaImpressao()
			{
                Texto = GetBlocoConsumidor(pedido, MAXCARACTERE).ToString(),
				Formatacao = FormatArialNormal,
				Alinhamento = TipoAlinhamento.Centro
			});

			document.Add(new LinhaImpressao() {
				Texto = new string('-', MAXCARACTERE),
				Formatacao = FormatArialNormal });

			StringBuilder bloco6_2 = new StringBuilder();
			if (!MireriaConfig.SAT_Ativado)
			{
				bloco6_2.Append("Consulta via leitor de QR Code");
				document.Add(new LinhaImpressao()
				{
				    Texto = bloco6_2.ToString(),
					Formatacao = FormatArialNormal,
					Alinhamento = TipoAlinhamento.Centro
				});
			}
			else
			{
				string _accessKey = pedido.NFCe_Chave.Substring(34, 6);
                DateTime dataHoraAssinaturaAplicativo = pedido.NFCe_Data == null ? pedido.HoraVenda : DateTime.Parse(pedido.NFCe_Data);
				bloco6_2.AppendLine(dataHoraAssinaturaAplicativo.ToString());
                // The printed text drops the "CFe" marker, but the barcode below encodes the raw
                // stored key.
                string chave = pedido.NFCe_Chave.Replace("CFe", string.Empty);
                for (int chaveCount = 4; chaveCount < 55; chaveCount += 4)
                {
                    chave = chave.Insert(chaveCount, " ");
                    chaveCount += 1;
                }
                bloco6_2.Append(chave);
                document.Add(new LinhaImpressao()
                {
                    Texto = bloco6_2.ToString(),
                    Formatacao = FormatArialNormal,
                    Alinhamento = TipoAlinhamento.Centro
                });
                document.Add(new LinhaImpressao()
                {
                    BarCode = pedido.NFCe_Chave,
                    Formatacao = FormatArialNormal
                });
			}

			#region QrCode
			var qrCodeEncoder = new QRCodeEncoder();
			qrCodeEncoder.QRCodeEncodeMode = QRCodeEncoder.ENCODE_MODE.BYTE;
			int QRCodeScale = 2;
			qrCodeEncoder.QRCodeScale = QRCodeScale;
			int versionQR = 15;
			qrCodeEncoder.QRCodeVersion = versionQR;
			qrCodeEncoder.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.L;

            decimal valorIcms = pedido.ValorICMS;
            // ICMS is reported as zero in the QR data when RegimeTributario is 1.
            if(empresa.RegimeTributario == 1)
            {
                valorIcms = 0.0M;
            }
           
			string NCeAccessKey = pedido.NFCe_Chave;
			var TpAmb = MireriaConfig.NFCe_TipoAmbiente;
			string CNPJCPFConsumidor = pedido.Cliente == null ? string.Empty : pedido.Cliente.CNPJ;
			string dhEmi = pedido.NFCe_Data == null ? pedido.HoraVenda.ToString() : pedido.NFCe_Data;
			string vNF = pedido.ValorTotal.ToFormatoDecimal2NFe();
			string vICMS = valorIcms.ToFormatoDecimal2NFe();
			// Create passes no digest value to URLCreator.
			string DigestValue = null;
			string idCSC = MireriaConfig.NFCe_OrdemCSC;
			string csc = MireriaConfig.NFCe_CSC;

			var creator = new URLCreator(NCeAccessKey, TpAmb.ToString(), CNPJCPFConsumidor,
				dhEmi, vNF, vICMS, DigestValue, idCSC, csc);

            
			string strQrCode = creator.getURL();

			// In SAT mode url is still null, and concatenating null yields empty text, so the QR
			// text is just what getURL returns.
			strQrCode = url + strQrCode;
			strQrCode = strQrCode.Trim();

			Image img = qrCodeEncoder.Encode(strQrCode.Trim());
			RectangleF rectangle = new RectangleF(width / 2 - img.Width / 2, 10 + height, img.Width, img.Height);
			document.Add(new LinhaImpressao()
			{
			    QRCode = strQrCode.Trim(),
				Formatacao = FormatArialNormal
			});
			height += img.Height;
			#endregion

			// The footer text (message, customer name and application version) is printed only in
			// NFC-e mode.
			StringBuilder bloco7_1 = new StringBuilder();
			if (!String.IsNullOrEmpty(pedido.Mensagem))
			{
				bloco7_1.AppendLine(pedido.Mensagem);
			}
			if (!string.IsNullOrEmpty(pedido.BarNomeCliente))
			{
				bloco7_1.AppendLine($"Cliente: {pedido.BarNomeCliente}");
			}
			bloco7_1.Append($"@PDV NFC-e {MireriaConfig.VersaoAplicativo}");

			if (!MireriaConfig.SAT_Ativado)
			{
				document.Add(new LinhaImpressao()
				{
				    Texto = bloco7_1.ToString(),
					Formatacao = FormatArialNormal
				});
			}

		}
	}
}
