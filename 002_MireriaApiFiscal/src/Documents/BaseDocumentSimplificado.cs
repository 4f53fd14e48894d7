/*
 * Builds the text of a simplified receipt block by block from a Pedido and an Empresa, each method
 * returning a StringBuilder or string for a caller to join into the printed page. Inicializar must
 * run first, since GetBloco1, the SAT branch of GetBloco2 and GetTotalValorSubTotal read the
 * stored fields; GetBloco6DadosNFCe instead uses the Pedido passed to it. Item lines are laid out
 * from the column-width fields and, for the value line, padded on the left to a total width. Most
 * total, payment, tax and protocol methods return empty results, so this layout prints only
 * header, items, discounts, the total value and the NFC-e data.
 */
using Mireria.Configuracao;
using Mireria.DataManager.Modelo;
using Mireria.ApiFiscal.Impressao;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using NFeManager.API.v1;

namespace Mireria.ApiFiscal.Documents
{
    public class BaseDocumentSimplificado : IBaseDocument
    {
        /// <summary>
        /// Column widths in characters; code, barcode and reference widths are enforced by
        /// truncation or padding in the item methods, the others only serve as pad widths or spacer
        /// counts.
        /// </summary>
        protected int tColunaCodigo = 7;
        protected int tColunaBarra = 14;
        protected int tColunaReferencia = 14;
        protected int tColunaDescricao = 44;
        protected int tColunaQtde = 3;
        protected int tColunaUn = 3;
        protected int tColunaVlrUnit = 3;
        protected int tColunaST = 3;
        protected int tColunaVlrTotal = 3;
        /// <summary>
        /// Counts items across every GetBloco3Itens call on this instance; nothing here resets it,
        /// and the spooler method does not add to it.
        /// </summary>
        protected int itensImpressos = 0;

        protected Pedido pedido;
        protected Empresa empresa;

        protected int quantidadeCaracteresImprimiveis;

        public void Inicializar(Pedido pedido, Empresa empresa)
        {
            this.pedido = pedido;
            this.empresa = empresa;
        }


        StringBuilder IBaseDocument.GetBloco1()
        {
            StringBuilder sb = new StringBuilder();

            // PadRight only pads, so a company name longer than 20 characters is kept whole.
            sb.AppendLine(empresa.RazaoSocial.PadRight(20));

            sb.Append("CNPJ:" + empresa.CNPJ.PadRight(20));
            sb.Append(" IE: " + empresa.IE);
            return sb;
        }

        StringBuilder IBaseDocument.GetBlocoMeio(int quantidadePontos)
        {
            var sb = new StringBuilder();
            sb.Append(new string('-', quantidadePontos));
            return sb;
        }

        StringBuilder IBaseDocument.GetBloco2(bool blocoSat)
        {
            // The non-SAT branch needs no fields, but the SAT branch reads pedido, so Inicializar
            // must have run before it.
            if (!blocoSat)
            {
                var sb = new StringBuilder();
                sb.Append("DANFE Simplificado");
                return sb;
            }

            var sbSAT = new StringBuilder();
            // Takes the six characters starting at index 34 of the key; a key shorter than 40
            // characters throws ArgumentOutOfRangeException. With a 44-character key this reads
            // indices 34 to 39.
            string numeroExtrato = pedido.NFCe_Chave.Substring(34, 6);
            sbSAT.AppendLine("Extrato No. " + numeroExtrato);
            sbSAT.Append("CUPOM FISCAL ELETRÔNICO - SAT");
            return sbSAT;
        }

        string IBaseDocument.GetBloco3Colunas()
        {
            // PadRight only pads up to the width, so "COD | " (6 characters) gets one space to
            // reach 7, while longer labels such as "QTD | " (6 against width 3) are used
            // unchanged.
            var colunas = "COD | ".PadRight(tColunaCodigo) +
                              "REF | " +
                              "DESC | " +
                              "QTD | ".PadRight(tColunaQtde) +
                              "UN | ".PadRight(tColunaUn) +
                              "VL UNIT | ".PadRight(tColunaVlrUnit) +
                              "ST | ".PadRight(tColunaST) +
                              "VL TOTAL";
            return colunas;
        }

        StringBuilder IBaseDocument.GetBloco3Itens(List<PedidoItem> listaImpressao, int espacoPadrao)
        {
            StringBuilder nfce = new StringBuilder();

            foreach (var item in listaImpressao)
            {
                string codigo = item.MercadoriaID.ToString();
                // Codes longer than 7 characters are cut and shorter ones padded, so the column is
                // always 7 wide: 123 becomes "123" plus four spaces and 123456789 becomes
                // "1234567".
                if (item.MercadoriaID.ToString().Length > tColunaCodigo)
                {
                    codigo = item.MercadoriaID.ToString().Substring(0, tColunaCodigo);
                }
                nfce.Append(codigo + new string(' ', tColunaCodigo - codigo.Length));

                // At most one of barcode or reference is printed; the barcode wins when both are
                // enabled and present, and if neither applies no space is reserved and the
                // description follows the code directly.
                if (MireriaConfig.Vendas_ImprimirCodigoBarra && !string.IsNullOrEmpty(item.CodigoBarras))
                {
                    // A barcode longer than tColunaBarra (14) is printed whole, without padding.
                    nfce.Append(item.CodigoBarras + new string(' ', Math.Max(0, tColunaBarra - item.CodigoBarras.Length)));
                }
                else if (MireriaConfig.Vendas_ImprimirReferencia && !string.IsNullOrEmpty(item.Mercadoria.Referencia))
                {
                    string referencia = string.IsNullOrEmpty(item.Mercadoria.Referencia) ? string.Empty : item.Mercadoria.Referencia;

                    // A reference over 14 characters is cut to its first 13 with no padding; one
                    // of 14 or fewer is padded to 14. For example a 20-character reference prints
                    // 13 characters.
                    if (referencia.Length > tColunaReferencia)
                    {
                        referencia = referencia.Substring(0, 13);
                    }
                    else
                    {
                        referencia = item.Mercadoria.Referencia + new string(' ', tColunaReferencia - item.Mercadoria.Referencia.Length);
                    }
                    nfce.Append(referencia);
                }

                string txtDescricao = Microsoft.VisualBasic.Strings.Left(item.DescricaoItem, tColunaDescricao);
                nfce.AppendLine(txtDescricao);

                // Value line is 3 spaces, quantity, unit (up to 3 characters), " X ", price with
                // three decimals, a space, the rate code, 3 spaces and the total in "N" format,
                // which uses the current culture's separators and two decimals.
                string txtQtd = item.Quantidade.ToString();
                string linhaValores = new string(' ', tColunaQtde) + txtQtd;
                string txtUnidade = Microsoft.VisualBasic.Strings.Left(item.Mercadoria.Unidade, tColunaUn);

                linhaValores = linhaValores + txtUnidade + " X ";

                string txtPreco = item.PrecoBruto.ToString("F3");
                linhaValores = linhaValores + new string(' ', 0) + txtPreco;

                string txtAliquota = item.Mercadoria.AliquotaCodigo;
                linhaValores = linhaValores + new string(' ', 1) + txtAliquota;

                string txtValorTotal = item.NFCe_ValorProd.ToString("N");
                linhaValores = linhaValores + new string(' ', tColunaVlrTotal) + txtValorTotal;
                // Right-aligns the value line to espacoPadrao + 20 characters: with espacoPadrao
                // 28 the width is 48, so a 30-character line gets 18 leading spaces. A line longer
                // than that width gives a negative count and new string throws
                // ArgumentOutOfRangeException.
                linhaValores = new string(' ', espacoPadrao+20 - linhaValores.Length) + linhaValores;

                nfce.AppendLine(linhaValores);

                itensImpressos += 1;
            }

            return nfce;
        }

        /// <summary>
        /// Produces the same text as one loop step of GetBloco3Itens for a single item, with three
        /// differences: fixed width 64 instead of espacoPadrao + 20, no trailing line break, and no
        /// change to itensImpressos.
        /// </summary>
        StringBuilder IBaseDocument.GetBloco3ItemSpooler(PedidoItem item, int espacoPadrao)
        {
            StringBuilder nfce = new StringBuilder();

            string codigo = item.MercadoriaID.ToString();
            if (item.MercadoriaID.ToString().Length > tColunaCodigo)
            {
                codigo = item.MercadoriaID.ToString().Substring(0, tColunaCodigo);
            }
            nfce.Append(codigo + new string(' ', tColunaCodigo - codigo.Length));

            if (MireriaConfig.Vendas_ImprimirCodigoBarra && !string.IsNullOrEmpty(item.CodigoBarras))
            {
                nfce.Append(item.CodigoBarras + new string(' ', Math.Max(0, tColunaBarra - item.CodigoBarras.Length)));
            }
            else if (MireriaConfig.Vendas_ImprimirReferencia && !string.IsNullOrEmpty(item.Mercadoria.Referencia))
            {
                string referencia = string.IsNullOrEmpty(item.Mercadoria.Referencia) ? string.Empty : item.Mercadoria.Referencia;

                if (referencia.Length > tColunaReferencia)
                {
                    referencia = referencia.Substring(0, 13);
                }
                else
                {
                    referencia = item.Mercadoria.Referencia + new string(' ', tColunaReferencia - item.Mercadoria.Referencia.Length);
                }
                nfce.Append(referencia);
            }
            string txtDescricao = Microsoft.VisualBasic.Strings.Left(item.DescricaoItem, tColunaDescricao);
            nfce.AppendLine(txtDescricao);

            string txtQtd = item.Quantidade.ToString();
            string linhaValores = new string(' ', tColunaQtde) + txtQtd;
            string txtUnidade = Microsoft.VisualBasic.Strings.Left(item.Mercadoria.Unidade, tColunaUn);

            linhaValores = linhaValores + txtUnidade + " X ";

            string txtPreco = item.PrecoBruto.ToString("F3");
            linhaValores = linhaValores + new string(' ', 0) + txtPreco;

            string txtAliquota = item.Mercadoria.AliquotaCodigo;
            linhaValores = linhaValores + new string(' ', 1) + txtAliquota;

            string txtValorTotal = item.NFCe_ValorProd.ToString("N");
            linhaValores = linhaValores + new string(' ', tColunaVlrTotal) + txtValorTotal;
            // Width is fixed at 64 and espacoPadrao is not used; a value line over 64 characters
            // makes the count negative and throws.
            linhaValores = new string(' ', 64 - linhaValores.Length) + linhaValores;

            nfce.Append(linhaValores);
            return nfce;

        }

        /// <summary>
        /// Lists per-item discount beyond the item's own DescontoValor, in current-culture currency
        /// format.
        /// </summary>
        StringBuilder IBaseDocument.GetBlocoDesconto(List<PedidoItem> listaImpressao)
        {
            bool possuiDesconto = false;
            StringBuilder blocoDesconto = new StringBuilder();

            foreach (var item in listaImpressao)
            {
                if (item.NFCe_Desconto > 0)
                {
                    // Subtracts the item's own discount only when positive: NFCe_Desconto 5.00 and
                    // DescontoValor 2.00 give 3.00, which is printed; DescontoValor 5.00 gives 0
                    // and the item is skipped.
                    var descontoLote = item.NFCe_Desconto - (item.DescontoValor > 0 ? item.DescontoValor : 0);
                    string descontoItem = string.Format("desconto no Item {0}: {1}", item.Indice, descontoLote.ToString("C"));

                    if (descontoLote > 0)
                    {
                        blocoDesconto.Append(descontoItem);
                        blocoDesconto.AppendLine();
                        possuiDesconto = true;
                    }
                }
            }
            // Returns null rather than an empty builder when no item qualifies, so callers must
            // check for null before appending.
            if (possuiDesconto == false)
                return null;

            return blocoDesconto;
        }

        /// <summary>
        /// Returns an empty string in this layout; espacoPadrao is not used.
        /// </summary>
        string IBaseDocument.GetTotalQuantidade(int espacoPadrao)
        {
            string quantidadeTotal = string.Empty;
            return quantidadeTotal;
        }

        string IBaseDocument.GetTotalValorSubTotal(int espacoPadrao)
        {
            decimal ValOutros = pedido.Itens.Sum(x => x.ValorOutros);

            var totalvenda = pedido.ValorProd.ToString("C");

            int tamanhoTotalVenda = totalvenda.Length;
            // Fills the gap between label and value with espacoPadrao minus the value's length:
            // espacoPadrao 20 and an 11-character value give 9 spaces. A value longer than
            // espacoPadrao makes the count negative and throws.
            var txtTotal = "VALOR TOTAL R$      " + new string(' ', espacoPadrao - tamanhoTotalVenda) + totalvenda;
            return txtTotal;
        }

        /// <summary>
        /// This and the total, payment and change getters after it return empty strings, so those
        /// lines print blank in this layout.
        /// </summary>
        string IBaseDocument.GetTotalAcrescimo(int espacoPadrao)
        {
            return string.Empty;
        }

        string IBaseDocument.GetTotalDesconto(int espacoPadrao)
        {
            return string.Empty;
        }

        string IBaseDocument.GetTotalTotal(int espacoPadrao)
        {
            return string.Empty;
        }

        string IBaseDocument.GetTotalColunasForma()
        {
            return string.Empty;
        }

        string IBaseDocument.GetTotalForma()
        {
            return string.Empty;
        }

        string IBaseDocument.GetTotalTroco()
        {
            return string.Empty;
        }

        /// <summary>
        /// Returns an empty builder whatever blocoSat and quantidadePontos are.
        /// </summary>
        StringBuilder IBaseDocument.GetTributos(bool blocoSat, int quantidadePontos)
        {
            StringBuilder sbTributos = new StringBuilder();
            return sbTributos;
        }

        /// <summary>
        /// Returns an empty string whatever blocoSat is.
        /// </summary>
        string IBaseDocument.GetBloco6TipoEmissao(bool blocoSat)
        {
            string contingencia = string.Empty;
            return contingencia;
        }

        /// <summary>
        /// The parameter hides the pedido field, so the number, series and time shown come from the
        /// argument, not from Inicializar.
        /// </summary>
        StringBuilder IBaseDocument.GetBloco6DadosNFCe(Pedido pedido)
        {
            StringBuilder urlConsulta = new StringBuilder();

            var dataEmissao = pedido.HoraVenda;
            urlConsulta.AppendLine("Número: " + pedido.NFCe_NRO.ToString() +
                " Série: " + pedido.NFCe_Serie +
                " Emissão: " + dataEmissao.ToString());

            string UF = MireriaConfig.NFCe_UF;
            // The UF from configuration is turned into its code text and parsed; a non-numeric
            // result makes int.Parse throw FormatException.
            var cUF = int.Parse(SettingsManager.GetCodigoUf(UF));
            var baseURL = URLCreator.GetUrlByUF(cUF, true, MireriaConfig.NFCe_TipoAmbiente);

            urlConsulta.Append("Consulte pela Chave de Acesso em ");
            urlConsulta.Append(baseURL);

            return urlConsulta;
        }

        /// <summary>
        /// Returns an empty builder; dataProtocolo is not used.
        /// </summary>
        StringBuilder IBaseDocument.GetBloco6DadosProtocolo(DateTime dataProtocolo)
        {
            StringBuilder protocolo = new StringBuilder();
            return protocolo;
        }

        public void SetQuantidadeCaracteresImprimiveis(int quantidadeCaracteresImprimiveis)
        {
            this.quantidadeCaracteresImprimiveis = quantidadeCaracteresImprimiveis;
        }
    }
}
