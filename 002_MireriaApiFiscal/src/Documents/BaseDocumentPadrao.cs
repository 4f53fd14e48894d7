/*
 * Builds the text blocks of a printed sales receipt from an order and a company: the company
 * header, the item lines, totals, payments, approximate taxes, emission notes and authorisation
 * data. Each block is returned as a string or StringBuilder for a caller to assemble. Inicializar
 * must supply the order and company, and SetQuantidadeCaracteresImprimiveis the printable width,
 * before the blocks that read them are requested. Totals lines right-align their values at column
 * espacoPadrao + 20, and payment and change lines use a fixed 38-column width. Global
 * MireriaConfig settings pick contingency or test-environment notices and choose between the
 * barcode and reference columns, and the blocoSat flag swaps or drops text.
 */
using Microsoft.VisualBasic;
using PrintManager.Util;
using Mireria.ApiFiscal.Impressao;
using Mireria.Configuracao;
using Mireria.DataManager.Modelo;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace Mireria.ApiFiscal.Documents
{
    /// <summary>
    /// Block methods are explicit IBaseDocument implementations, so they can only be called through
    /// an IBaseDocument reference; Inicializar and SetQuantidadeCaracteresImprimiveis are the
    /// public members of the class itself.
    /// </summary>
    public class BaseDocumentPadrao : IBaseDocument
    {
        /// <summary>
        /// Stays null until Inicializar runs; the header, totals, payment and tax blocks
        /// dereference these fields, so calling them earlier throws NullReferenceException.
        /// </summary>
        protected Pedido pedido;
        /// <summary>
        /// Stays 0 until SetQuantidadeCaracteresImprimiveis is called; GetBloco1 and
        /// GetBloco3ItemSpooler wrap and pad against it.
        /// </summary>
        protected int quantidadeCaracteresImprimiveis;
        protected Empresa empresa;

        /// <summary>
        /// Stores the two references as given, without checks.
        /// </summary>
        public void Inicializar(Pedido pedido, Empresa empresa)
        {
            this.pedido = pedido;
            this.empresa = empresa;
        }
        // Colunas com Espaço Reservado para o Preenchimento
        protected int tColunaCodigo = 7;
        /// <summary>
        /// Barcode cells are padded and then cut to exactly 14 characters, and a space follows
        /// them.
        /// </summary>
        protected int tColunaBarra = 14;
        /// <summary>
        /// References over 14 characters keep their first 13; shorter ones are padded with spaces
        /// to 14.
        /// </summary>
        protected int tColunaReferencia = 14;
        /// <summary>
        /// GetBloco3Itens cuts descriptions to this width, and both item builders cap the
        /// pieces-count line, indent included, at it.
        /// </summary>
        protected int tColunaDescricao = 44;
        /// <summary>
        /// Number of leading spaces before the quantity on each item's quantity line.
        /// </summary>
        protected int tColunaQtde = 3;
        protected int tColunaUn = 3;
        protected int tColunaVlrUnit = 3;
        protected int tColunaST = 3;
        /// <summary>
        /// Number of spaces between the tax code and the item total.
        /// </summary>
        protected int tColunaVlrTotal = 3;
        /// <summary>
        /// Counts items written by GetBloco3Itens across calls; nothing in the class resets it.
        /// </summary>
        protected int itensImpressos = 0;

        StringBuilder IBaseDocument.GetBloco1()
        {
            // The company name is padded to at least 20 characters and passed to DividirString
            // with the printable width, and each piece becomes its own line.
            var cabecalho = new StringBuilder();
            // RAZAO SOCIAL
            foreach (var resRazaoSocial in empresa.RazaoSocial.PadRight(20).DividirString(quantidadeCaracteresImprimiveis))
            {
                cabecalho.AppendLine(resRazaoSocial);
            }

            // Short CNPJ values carry trailing spaces up to 20 characters.
            cabecalho.AppendLine($"CNPJ:{empresa.CNPJ.PadRight(20)}");
            cabecalho.AppendLine("IE: " + empresa.IE);

            // The IM line is dropped for null or empty values; IE has no such check, so its label
            // always prints.
            if (!string.IsNullOrEmpty(empresa.IM))
            {
                cabecalho.AppendLine("IM: " + empresa.IM);
            }

            var enderecoEmitent = new StringBuilder();
            // Insert at Length appends the separator, so the parts join as, for example, "Rua A 10
            // Centro-Cidade-SP"; a null part throws NullReferenceException on its Length.
            enderecoEmitent.Append(empresa.Endereco.Insert(empresa.Endereco.Length, " "));
            enderecoEmitent.Append(empresa.Numero.Insert(empresa.Numero.Length, " "));
            enderecoEmitent.Append(empresa.Bairro.Insert(empresa.Bairro.Length, "-"));
            enderecoEmitent.Append(empresa.Cidade.Insert(empresa.Cidade.Length, "-"));
            enderecoEmitent.Append(empresa.UF.ToString());

            // The address wraps at a fixed 40 columns, independent of the printable width used for
            // the name.
            foreach (var resEndereco in enderecoEmitent.ToString().DividirString(40))
            {
                cabecalho.AppendLine(resEndereco);
            }

            if (!string.IsNullOrEmpty(empresa.Fone))
            {
                // Append rather than AppendLine, so with a phone the block ends without a line
                // break; without one it ends after the address line's break.
                cabecalho.Append($"Fone: {empresa.Fone}");
            }

            return cabecalho;
        }

        StringBuilder IBaseDocument.GetBlocoMeio(int quantidadePontos)
        {
            StringBuilder linhas = new StringBuilder();
            // One dash per requested column and no line break; a negative count throws
            // ArgumentOutOfRangeException.
            linhas.Append(new string('-', quantidadePontos));
            return linhas;
        }

        StringBuilder IBaseDocument.GetBloco2(bool blocoSat)
        {

            if (!blocoSat)
            {
                var textoDanfeNFCe = new StringBuilder();

                // Emission type 9 yields the two-line contingency notice; any other value yields
                // the document title, split by the embedded \n.
                if (MireriaConfig.NFCe_TipoEmissao.Equals(9))
                {
                    textoDanfeNFCe.AppendLine("EMITIDA EM CONTINGÊNCIA");
                    textoDanfeNFCe.Append("Pendente de autorização");
                }
                else
                {
                    textoDanfeNFCe.Append($"DOCUMENTO AUXILIAR DA NOTA FISCAL DE CONSUMIDOR \nELETRÔNICA");
                }

                return textoDanfeNFCe;
            }
            else
            {
                var textoDanfeNFCe = new StringBuilder();
                // Takes the 6 characters from index 34 of the access key, that is positions 35 to
                // 40, as the extract number; a key shorter than 40 characters throws
                // ArgumentOutOfRangeException.
                String extratoSAT = pedido.NFCe_Chave.Substring(34, 6);
                textoDanfeNFCe.AppendLine($"Extrato No. { extratoSAT}");
                textoDanfeNFCe.Append($"CUPOM FISCAL ELETRÔNICO - SAT");

                return textoDanfeNFCe;
            }
        }

        string IBaseDocument.GetBloco3Colunas()
        {
            var colunas = "COD | REF | DESC | " +
                          "QTD | ".PadRight(tColunaQtde) +
                          "UN | ".PadRight(tColunaUn) +
                          "VL UNI | ".PadRight(tColunaVlrUnit) +
                          "ST | ".PadRight(tColunaST) +
                          "VL TOTAL";
            return colunas;
        }

        StringBuilder IBaseDocument.GetBloco3Itens(List<PedidoItem> listaImpressao, int espacoPadrao)
        {
            // Per item it writes code, optional barcode or reference, and description on one line;
            // then an optional pieces line, optional OBS lines and a right-aligned quantity line.
            // espacoPadrao + 20 is that last line's width, the same column where the totals lines
            // end.
            var sbItens = new StringBuilder();

            foreach (var item in listaImpressao)
            {
                string coluna1 = item.MercadoriaID.ToString();

                // Codes longer than 7 characters keep their first 7; shorter ones are padded, so
                // 12345 becomes "12345  ".
                if (item.MercadoriaID.ToString().Length > tColunaCodigo)
                {
                    coluna1 = item.MercadoriaID.ToString().Substring(0, tColunaCodigo);
                }

                sbItens.Append(coluna1 + new string(' ', tColunaCodigo - coluna1.Length));


                // The barcode wins when both settings are on; when neither is printed, the
                // description follows the code column directly.
                if (MireriaConfig.Vendas_ImprimirCodigoBarra && !string.IsNullOrEmpty(item.CodigoBarras))
                {
                    // Verificação se possui o código de barra para realizar a impressão.
                    var codigoBarra = item.CodigoBarras.PadRight(tColunaBarra).Substring(0, tColunaBarra);
                    sbItens.Append(codigoBarra + " ");
                }
                else if (MireriaConfig.Vendas_ImprimirReferencia && !string.IsNullOrEmpty(item.Mercadoria.Referencia))
                {
                    // Verificação para imprimir a referencia
                    var referencia = string.IsNullOrEmpty(item.Mercadoria.Referencia) ? string.Empty : item.Mercadoria.Referencia;

                    if (referencia.Length > tColunaReferencia)
                    {
                        referencia = referencia.Substring(0, 13);
                    }
                    else
                    {
                        referencia = item.Mercadoria.Referencia + new string(' ', tColunaReferencia - item.Mercadoria.Referencia.Length);
                    }

                    sbItens.Append(referencia);
                }
                // Strings.Left returns the whole description when it is shorter than 44, with no
                // padding, and AppendLine ends the first row here.
                var coluna2 = Strings.Left(item.DescricaoItem, tColunaDescricao);

                sbItens.AppendLine(coluna2);

                if (item.QuantidadePecas > 0)
                {
                    // Adiciona quantidade de peças
                    coluna2 = string.Format("Quantidade de peças = {0}", item.QuantidadePecas);
                    // The pieces text is indented by the code-column width, and the whole string,
                    // indent included, is cut to 44 characters.
                    sbItens.AppendLine(Strings.Left(new string(' ', tColunaCodigo) + coluna2, tColunaDescricao));
                }


                if (!string.IsNullOrEmpty(item.NFCe_infAdprod))
                {
                    // Notes get an "OBS:" prefix, are padded to at least 58 characters and handed
                    // to DividirString at width 58, one line per piece.
                    int tamanho = 58;
                    var infAdProd = string.Format("OBS:{0}", item.NFCe_infAdprod).PadRight(tamanho);

                    foreach (var res in infAdProd.DividirString(tamanho))
                    {
                        sbItens.AppendLine(res);
                    }
                }

                // Coluna Quantidade
                var coluna3 = item.Quantidade.ToString();
                // The line is quantity, unit of at most 3 characters, " X ", unit price with three
                // decimals, a space, tax code, three spaces and the N-formatted total. Example:
                // quantity 2, unit UN, price 10,500, code T1 and total 21,00 give 26 characters,
                // so espacoPadrao 28 adds 22 leading spaces for 48.
                var linhaQuantidade = new string(' ', tColunaQtde) + coluna3;

                // Coluna Unidade

                var coluna4 = Strings.Left(item.Mercadoria.Unidade, tColunaUn);
                linhaQuantidade = linhaQuantidade + coluna4 + " X ";

                // Coluna Valor Unitário
                var coluna5 = item.PrecoBruto.ToString("F3");
                linhaQuantidade = linhaQuantidade + new string(' ', 0) + coluna5;

                // Coluna CST
                var coluna6 = item.Mercadoria.AliquotaCodigo;
                linhaQuantidade = linhaQuantidade + new string(' ', 1) + coluna6;

                // Coluna Valor Total
                var coluna7 = item.NFCe_ValorProd.ToString("N");
                linhaQuantidade = linhaQuantidade + new string(' ', tColunaVlrTotal) + coluna7;

                // The unpadded line must not exceed espacoPadrao + 20 characters, or the negative
                // count makes new string throw ArgumentOutOfRangeException.
                linhaQuantidade = new string(' ', espacoPadrao + 20 - linhaQuantidade.Length) + linhaQuantidade;

                sbItens.AppendLine(linhaQuantidade);
                // Incremented once per item, after all of that item's lines are written.
                itensImpressos++;
            }

            return sbItens;
        }

        StringBuilder IBaseDocument.GetBloco3ItemSpooler(PedidoItem item, int espacoPadrao)
        {
            // Single-item variant: the full description is not cut at 44. Code, barcode or
            // reference and description are joined and passed whole to DividirString at the
            // printable width. OBS pieces use width 59, and the final line is appended with no
            // line break. itensImpressos is left unchanged.
            var sbItens = new StringBuilder();

            // Primeira coluna Código
            var coluna1 = item.MercadoriaID.ToString();
            string descricao = string.Empty;

            if (item.MercadoriaID.ToString().Length > tColunaCodigo)
            {
                coluna1 = item.MercadoriaID.ToString().Substring(0, tColunaCodigo);
            }

            descricao = coluna1 + new string(' ', tColunaCodigo - coluna1.Length);

            if (MireriaConfig.Vendas_ImprimirCodigoBarra && !string.IsNullOrEmpty(item.CodigoBarras))
            {
                var codigoBarra = item.CodigoBarras.PadRight(tColunaBarra).Substring(0, tColunaBarra);
                descricao = descricao + codigoBarra + " ";
            }
            else if (MireriaConfig.Vendas_ImprimirReferencia && !string.IsNullOrEmpty(item.Mercadoria.Referencia))
            {
                // Verificação para imprimir a referencia
                var referencia = string.IsNullOrEmpty(item.Mercadoria.Referencia) ? string.Empty : item.Mercadoria.Referencia;

                if (referencia.Length > tColunaReferencia)
                {
                    referencia = referencia.Substring(0, 13);
                }
                else
                {
                    referencia = item.Mercadoria.Referencia + new string(' ', tColunaReferencia - item.Mercadoria.Referencia.Length);
                }

                descricao += referencia;
            }

            // Segunda coluna Descrição
            var coluna2 = item.DescricaoItem;
            descricao += item.DescricaoItem;

            foreach (var linhaDescricao in descricao.DividirString(quantidadeCaracteresImprimiveis))
            {
                sbItens.AppendLine(linhaDescricao);
            }

            if (item.QuantidadePecas > 0)
            {
                // Adiciona quantidade de peças
                coluna2 = string.Format("Quantidade de peças = {0}", item.QuantidadePecas);
                sbItens.AppendLine(Strings.Left(new string(' ', tColunaCodigo) + coluna2, tColunaDescricao));
            }

            if (!string.IsNullOrEmpty(item.NFCe_infAdprod))
            {
                int tamanho = 59;
                var infAdProd = string.Format("OBS:{0}", item.NFCe_infAdprod).PadRight(tamanho);

                foreach (var res in infAdProd.DividirString(tamanho))
                {
                    sbItens.AppendLine(res);
                }
            }

            // Coluna Quantidade
            var coluna3 = item.Quantidade.ToString();
            var linhaQuantidade = new string(' ', tColunaQtde) + coluna3;

            // Coluna Unidade
            var coluna4 = Strings.Left(item.Mercadoria.Unidade, tColunaUn);
            linhaQuantidade = linhaQuantidade + coluna4 + " X ";

            // Coluna Valor Unitário
            var coluna5 = item.PrecoBruto.ToString("F3");
            linhaQuantidade = linhaQuantidade + new string(' ', 0) + coluna5;

            // Coluna CST
            var coluna6 = item.Mercadoria.AliquotaCodigo;
            linhaQuantidade = linhaQuantidade + new string(' ', 1) + coluna6;

            // Coluna Valor Total
            var coluna7 = item.NFCe_ValorProd.ToString("N");
            linhaQuantidade = linhaQuantidade + new string(' ', tColunaVlrTotal) + coluna7;

            // Right-aligns to the printable width minus 2, so width 48 gives a 46-character line;
            // with the width still 0 the count is negative and new string throws.
            linhaQuantidade = new string(' ', quantidadeCaracteresImprimiveis - 2 - linhaQuantidade.Length) + linhaQuantidade;

            sbItens.Append(linhaQuantidade);

            return sbItens;
        }

        StringBuilder IBaseDocument.GetBlocoDesconto(List<PedidoItem> listaImpressao)
        {
            bool blockDesconto = false;
            var sbDescontos = new StringBuilder();

            // The flag is true before the loop, so the method returns the builder, which is empty
            // when no item qualifies.
            blockDesconto = true;

            // Descontos de mercadoria
            foreach (var item in listaImpressao)
            {
                if (item.NFCe_Desconto > 0)
                {
                    // Subtracts the item's own positive DescontoValor from NFCe_Desconto; for
                    // example, 5,00 and 2,00 print 3,00, while equal values print nothing.
                    var descontoMercadoria = (item.NFCe_Desconto -
                                              (item.DescontoValor > 0
                                                  ? item.DescontoValor
                                                  : 0));
                    var texto = string.Format("desconto no Item {0}: {1}", item.Indice,
                        descontoMercadoria.ToString("C"));

                    if (descontoMercadoria > 0)
                    {
                        sbDescontos.Append(texto);
                        sbDescontos.AppendLine();
                        blockDesconto = true;
                    }
                }
            }

            if (!blockDesconto)
                return null;

            return sbDescontos;
        }

        string IBaseDocument.GetTotalQuantidade(int espacoPadrao)
        {
            // Only non-cancelled items count toward the quantity total.
            decimal qtdTotal = pedido.Itens.Where(x => x.Cancelado == false).Select(x => x.Quantidade).Sum();

            // Primeira coluna (Quantidade de Itens)
            var tamanhoQtdTOtal = qtdTotal.ToString().Length;

            // The label is 19 characters and the padding is espacoPadrao minus the number's length
            // minus 2, so the line is espacoPadrao + 17 wide, for example 45 when espacoPadrao is
            // 28.
            var colunaQtdadeTotal = "QTD. TOTAL VOLUMES " + new string(' ', espacoPadrao - tamanhoQtdTOtal - 2) + qtdTotal.ToString();
            return colunaQtdadeTotal;
        }

        string IBaseDocument.GetTotalValorSubTotal(int espacoPadrao)
        {   // Segunda coluna (Valor total dos itens)
            // Subtotal is the product value plus the ISS product value, formatted as currency in
            // the current culture.
            var subTotalVenda = (pedido.ValorProd + pedido.ValorProdISS).ToString("C");
            var tamanhoSubTotalVenda = subTotalVenda.Length;
            // Every totals label here is exactly 20 characters and the padding is espacoPadrao
            // minus the value's length, so each value ends at column espacoPadrao + 20; a value
            // longer than espacoPadrao makes new string throw.
            var colunaSubTotalVenda = "VALOR TOTAL R$      " + new string(' ', espacoPadrao - tamanhoSubTotalVenda) + subTotalVenda;
            return colunaSubTotalVenda;
        }

        string IBaseDocument.GetTotalAcrescimo(int espacoPadrao)
        {   // Acréscimos dos itens
            // Sums ValorOutros over every item, cancelled ones included; a sum of zero or less
            // returns null.
            var accValorFinal = pedido.Itens.Sum(x => x.ValorOutros);

            if (accValorFinal > 0)
            {
                var valorAcrecimo = accValorFinal.ToString("C");
                var tamanhoValorAcrecimo = valorAcrecimo.Length;

                // Mesa 0 labels the amount as a surcharge and any other value as a service fee;
                // both labels are 20 characters, so alignment is unchanged.
                if (pedido.Mesa == 0)
                {
                    var colunaValorAcrecimo = "ACRESCIMO R$        " + new string(' ', espacoPadrao - tamanhoValorAcrecimo) + valorAcrecimo;
                    return colunaValorAcrecimo;
                }
                else
                {
                    var colunaValorAcrecimo = "+TAXA SERVIÇO R$    " + new string(' ', espacoPadrao - tamanhoValorAcrecimo) + valorAcrecimo;
                    return colunaValorAcrecimo;
                }
            }
            return null;
        }

        string IBaseDocument.GetTotalDesconto(int espacoPadrao)
        {   //Terceira coluna(Desconto do Pedido)
            // Without an order discount this returns string.Empty, while the surcharge and change
            // methods return null.
            if (pedido.DescontoValor > 0)
            {
                var valorDesconto = pedido.DescontoValor.ToString("C");
                var tamanhoValorDesconto = valorDesconto.Length;
                var colunaValorDesconto = "DESCONTO R$         " + new string(' ', espacoPadrao - tamanhoValorDesconto) + valorDesconto;

                return colunaValorDesconto;
            }
            else
            {
                return string.Empty;
            }
        }

        string IBaseDocument.GetTotalTotal(int espacoPadrao)
        {   // Quarta coluna(Valor a ser pago)
            // The amount due is ValorSubTotal minus the order discount, not the ValorProd +
            // ValorProdISS sum shown on the subtotal line.
            var valorAPagar = (pedido.ValorSubTotal - pedido.DescontoValor).ToString("C");
            var tamanhoValorAPagar = valorAPagar.Length;
            var colunaValorAPagar = "VALOR A PAGAR R$    " + new string(' ', espacoPadrao - tamanhoValorAPagar) + valorAPagar;
            return colunaValorAPagar;
        }

        string IBaseDocument.GetTotalColunasForma()
        {
            // 18 characters, 10 spaces and 10 more make a 38-character header, the width shared by
            // the payment and change lines.
            var colunaTotal = "FORMA DE PAGAMENTO" + new string(' ', 10) + "VALOR PAGO";
            return colunaTotal;
        }

        string IBaseDocument.GetTotalForma()
        {
            var sbPagamentos = new StringBuilder();

            for (int indice = 0; indice < pedido.Pagamentos.Count(); indice++)
            {
                var descPagamento = pedido.Pagamentos[indice].Descricao;

                // Payments without a description are skipped; the rest are joined with \r\n,
                // chosen by loop index, with no trailing break.
                if (descPagamento == null)
                    continue;

                var pagamento = pedido.Pagamentos[indice];
                // A positive typed amount is shown in preference to the paid amount.
                var valorDigitado = pagamento.ValorDigitado > 0 ? pagamento.ValorDigitado : pagamento.ValorPago;
                var valorFormatado = valorDigitado.ToString("C");
                // Pads between description and value so every payment line is 38 characters wide.
                // For example, "Dinheiro" (8) and "R$ 50,00" (8) get 22 spaces. A combined length
                // above 38 gets no padding.
                var colunaPagamentos = descPagamento + new string(' ', Math.Max(0, 38 - descPagamento.Length - valorFormatado.Length)) + valorFormatado;

                sbPagamentos.Append(indice > 0 ? "\r\n" : string.Empty);
                sbPagamentos.Append(colunaPagamentos);
            }

            return sbPagamentos.ToString();
        }

        string IBaseDocument.GetTotalTroco()
        {   // Quinta coluna (Troco)
            var Troco = pedido.Troco;
            if (Troco > 0)
            {
                // A 7-character label plus 31 minus the currency length keeps the line at 38
                // characters; change formatted longer than 31 characters makes new string throw.
                // Zero or negative change returns null.
                var coluna = "Troco: " + new string(' ', 31 - Troco.ToString("C").Length) + Troco.ToString("C");
                return coluna;
            }
            return null;
        }

        StringBuilder IBaseDocument.GetTributos(bool blocoSat, int quantidadePontos)
        {
            var sbTributos = new StringBuilder();

            // Per item: quantity × price × (1 − order discount percent / 100) × item rate / 100,
            // summed over every item including cancelled ones. For example, 2 × 10,00 with a 10%
            // discount and a 4,5% federal rate gives 0,81.
            decimal tributoFederal = pedido.Itens.Sum(f => f.Quantidade * f.Preco * (1 - pedido.DescontoPercentual / 100) * f.Mercadoria.PercentualTributosAproxFederal / 100);
            decimal tributoEstadual = pedido.Itens.Sum(f => f.Quantidade * f.Preco * (1 - pedido.DescontoPercentual / 100) * f.Mercadoria.PercentualTributosAproxEstadual / 100);
            decimal tributoMunicipal = pedido.Itens.Sum(f => f.Quantidade * f.Preco * (1 - pedido.DescontoPercentual / 100) * f.Mercadoria.PercentualTributosAproxMunicipal / 100);

            // Counts how many of the three sums are positive; any positive one selects the
            // itemised federal, state and municipal line, otherwise the order-level totals print.
            int tottrib = 0;
            tottrib += tributoFederal > 0 ? 1 : 0;
            tottrib += tributoEstadual > 0 ? 1 : 0;
            tottrib += tributoMunicipal > 0 ? 1 : 0;

            if (tottrib > 0)
            {
                foreach (var item in (string.Format(" Trib aprox R$: {0} Fed, {1} Est e {2} Mun", tributoFederal.ToString("0.00"), tributoEstadual.ToString("0.00"), tributoMunicipal.ToString("0.00"))).DividirString(quantidadePontos))
                {
                    sbTributos.AppendLine(item);
                }

                sbTributos.AppendLine("Fonte: IBPT/FECOMERCIO Xe67eQ");
            }
            else
            {
                // The P format multiplies by 100, so a stored PercentualTributos of 0,15 prints as
                // 15%.
                foreach (var item in ("Tributos aprox.: " + pedido.ValorTributos.ToString("C") + "(" + pedido.PercentualTributos.ToString("P") + ") (Lei Federal 12.741/2012)").DividirString(quantidadePontos))
                {
                    sbTributos.AppendLine(item);
                }

                sbTributos.AppendLine("Fonte: IBPT/FECOMERCIO Xe67eQ");
            }

            if (blocoSat)
            {
                // For SAT the text is built and then discarded, so the caller gets an empty
                // builder, not null.
                sbTributos.Clear();
            }

            return sbTributos;
        }

        string IBaseDocument.GetBloco6TipoEmissao(bool blocoSat)
        {
            if (blocoSat)
            {
                // SAT receipts get null instead of emission text.
                return null;
            }
            
            string texto = "";

            // Environment 2 prepends the test-environment notice, and the emission line follows:
            // contingency for type 9, normal emission otherwise.
            if (MireriaConfig.NFCe_TipoAmbiente == 2)
            {
                texto = "NF-E EMITIDA EM AMBIENTE DE HOMOLOGACAO \n SEM VALOR FISCAL\n";
            }

            if (MireriaConfig.NFCe_TipoEmissao.Equals(9))
            {
                texto += "EMITIDA EM CONTINGÊNCIA\nPendente de autorização";
            }
            else
            {
                texto += "EMISSÃO NORMAL";
            }

            return texto;
        }

        StringBuilder IBaseDocument.GetBloco6DadosNFCe(Pedido pedido)
        {
            var blocoDadosNfce = new StringBuilder();

            // Works on the pedido parameter, not the field. An unset HoraVenda, DateTime(0), which
            // equals DateTime.MinValue, is replaced by the current time and written back to that
            // order, so later reads see the same time.
            pedido.HoraVenda = pedido.HoraVenda == new DateTime(0) ? DateTime.Now : pedido.HoraVenda;
            var _dataEmissao = pedido.HoraVenda;

            blocoDadosNfce.AppendLine("Número: " + pedido.NFCe_NRO.ToString() +
                                     " Série: " + pedido.NFCe_Serie +
                                     " Emissão: " + _dataEmissao.ToString());

            var ufEmitente = MireriaConfig.NFCe_UF;
            // The configured UF is mapped to its numeric code through SettingsManager.GetCodigoUf;
            // int.Parse throws if the result is not an integer.
            var cUFEmitente = int.Parse(SettingsManager.GetCodigoUf(ufEmitente));
            var urlQrCode = URLCreator.GetUrlByUF(cUFEmitente, true, MireriaConfig.NFCe_TipoAmbiente);

            blocoDadosNfce.AppendLine("Consulte pela Chave de Acesso em");
            blocoDadosNfce.AppendLine(urlQrCode);

            return blocoDadosNfce;
        }

        StringBuilder IBaseDocument.GetBloco6DadosProtocolo(DateTime dataProtocolo)
        {
            StringBuilder blocoDadosProt = new StringBuilder();

            blocoDadosProt = new StringBuilder();
            // Without a protocol number the block comes back empty and dataProtocolo is ignored.
            if (!string.IsNullOrEmpty(pedido.NFCe_Protocolo))
            {
                blocoDadosProt.AppendLine("Protocolo de autorização: " + pedido.NFCe_Protocolo);
                blocoDadosProt.AppendLine("Data de autorização: " + dataProtocolo.ToString());
            }

            return blocoDadosProt;
        }

        /// <summary>
        /// Must be called before GetBloco1 and GetBloco3ItemSpooler; the value is stored without
        /// checks.
        /// </summary>
        public void SetQuantidadeCaracteresImprimiveis(int quantidadeCaracteresImprimiveis)
        {
            this.quantidadeCaracteresImprimiveis = quantidadeCaracteresImprimiveis;
        }
    }
}
