/*
 * Holds the request for one fiscal note: header fields tagged with CamposDoLayout (layout group,
 * tag, schema version, size limits and whether the field is required), the parties, the items,
 * transport, billing, payments, extra information and NFCe QR-code and print settings. The
 * TotalCalculado getter builds a new Totais from ProdutosOuServicos on every read. Product items
 * feed ICMSTotal, service items that carry ISS feed ISSTotal, and every item adds to the
 * approximate tax sum. ValorTotalNFe is then computed from the ICMSTotal sums plus the service
 * total. The settable Total property is never read or written by that getter.
 */
namespace NFeManager.Integracao.Models
{
    using NFeManager.Integracao.Commom;
    using NFeManager.Integracao.Models.Attributes;
    using NFeManager.Integracao.Models.Enums;
    using System;
    using System.Collections.Generic;
    using System.Globalization;
    using System.Linq;

    /// <summary>
    /// NFe
    /// </summary>
    public class ReqNotaFiscal
    {
        /// <summary>
        /// natOp
        /// </summary>
        [CamposDoLayout("B", "natOp", VersaoSchema = "3.10", Tamanhomax = 60, Tamanhomin = 0, Tipo0 = CodigoCampos._0_CampoObrigatorio)]
        public string NaturezaOperacao { get; set; }

        /// <summary>
        /// indPag
        /// </summary>
        [CamposDoLayout("B", "indPag", VersaoSchema = "3.10", Tipo0 = CodigoCampos._0_CampoObrigatorio)]
        public enumIndicadorFormaPagamento IndicadorPagamento { get; set; }

        /// <summary>
        /// serie
        /// </summary>
        [CamposDoLayout("B", "serie", VersaoSchema = "3.10", Tamanhomax = 3, Tipo0 = CodigoCampos._0_CampoObrigatorio)]
        public ushort Serie { get; set; }

        /// <summary>
        /// nNF
        /// </summary>
        [CamposDoLayout("B", "nNF", VersaoSchema = "3.10", Tamanhomax = 9, Tamanhomin = 1, Tipo0 = CodigoCampos._0_CampoObrigatorio)]
        public uint NumeroNF { get; set; }

        /// <summary>
        /// dhEmi
        /// </summary>
        [CamposDoLayout("B", "dhEmi", VersaoSchema = "3.10", Tipo0 = CodigoCampos._0_CampoObrigatorio)]
        public DateTime DataEmissao { get; set; }

        /// <summary>
        /// dhSaiEnt
        /// </summary>
        [CamposDoLayout("B", "dhSaiEnt", VersaoSchema = "3.10", Tipo0 = CodigoCampos._0_CampoObrigatorio, TipoModelo = new TipoModelo[] { TipoModelo.Modelo55 })]
        public DateTime? DataSaidaEntrada { get; set; }

        /// <summary>
        /// tpNF
        /// </summary>
        [CamposDoLayout("B", "tpNF", VersaoSchema = "3.10", Tipo0 = CodigoCampos._0_CampoObrigatorio)]
        public enumTipoOperacao TipoOperacao { get; set; }

        /// <summary>
        /// idDest
        /// </summary>
        [CamposDoLayout("B", "idDest", VersaoSchema = "3.10", Tipo0 = CodigoCampos._0_CampoObrigatorio)]
        public enumLocalDestinoOperacao IndicadorLocalDestino { get; set; }

        /// <summary>
        /// finNFe
        /// </summary>
        [CamposDoLayout("B", "finNFe", VersaoSchema = "3.10", Tipo0 = CodigoCampos._0_CampoObrigatorio)]
        public enumFinalidadeEmissao FinalidadeEmissao { get; set; }

        /// <summary>
        /// indFinal
        /// </summary>
        [CamposDoLayout("B", "indFinal", VersaoSchema = "3.10", Tipo0 = CodigoCampos._0_CampoObrigatorio)]
        public enumIndicaConsumidorFinal IndicaConsumidorFinal { get; set; }

        /// <summary>
        /// indPres
        /// </summary>
        [CamposDoLayout("B", "indPres", VersaoSchema = "3.10", Tipo0 = CodigoCampos._0_CampoObrigatorio)]
        public enumIndicadorPresencaComprador IndicadorPresencaComprador { get; set; }

        /// <summary>
        /// indIntermed
        /// </summary>
        [CamposDoLayout("B", "indIntermed", VersaoSchema = "3.10", Tipo0 = CodigoCampos._1_CampoFacultativo, Release = "4.0", CodigoVersao = "3.10")]
        public enumIndicadorIntermediario? IndicadorIntermediario { get; set; }

        /// <summary>
        /// dhCont
        /// </summary>
        [CamposDoLayout("B", "dhCont", VersaoSchema = "3.10", Tipo0 = CodigoCampos._0_CampoObrigatorio)]
        public DateTime? ContingenciaDataEntrada { get; set; }

        /// <summary>
        /// xJust
        /// </summary>
        [CamposDoLayout("B", "xJust", VersaoSchema = "3.10", Tipo0 = CodigoCampos._0_CampoObrigatorio)]
        public string ContingenciaJustificativa { get; set; }

        /// <summary>
        /// refNFe
        /// </summary>
        [CamposDoLayout("BA", "refNFe", VersaoSchema = "3.10", Tipo0 = CodigoCampos._1_CampoFacultativo)]
        public List<string> ListaNFeReferenciada { get; set; }

        /// <summary>
        /// refNF
        /// </summary>
        [CamposDoLayout("BA", "refNF", VersaoSchema = "3.10", Tipo0 = CodigoCampos._1_CampoFacultativo)]
        public List<NFReferenciada> ListaNFReferenciada { get; set; }

        /// <summary>
        /// refNFP
        /// </summary>
        [CamposDoLayout("BA", "refNFP", VersaoSchema = "3.10", Tipo0 = CodigoCampos._1_CampoFacultativo)]
        public List<NFPReferenciada> ListaNFPReferenciada { get; set; }

        /// <summary>
        /// refCTe
        /// </summary>
        [CamposDoLayout("BA", "refCTe", VersaoSchema = "3.10", Tipo0 = CodigoCampos._1_CampoFacultativo)]
        public List<string> ListaCTeReferenciada { get; set; }

        /// <summary>
        /// refECF
        /// </summary>
        [CamposDoLayout("BA", "refECF", VersaoSchema = "3.10", Tipo0 = CodigoCampos._1_CampoFacultativo)]
        public List<ECFReferenciada> ListaECFReferenciada { get; set; }

        /// <summary>
        /// emit
        /// </summary>
        public Emitente emitente { get; set; }

        /// <summary>
        /// dest
        /// </summary>
        public Destinatario destinatario { get; set; }

        /// <summary>
        /// retirada
        /// </summary>
        public LocalRetirada localRetirada { get; set; }

        /// <summary>
        /// entrega
        /// </summary>
        public LocalEntrega localEntrega { get; set; }

        /// <summary>
        /// autXML
        /// </summary>
        public List<string> AutorizadoXMLCPF_CNPJ { get; set; }

        /// <summary>
        /// Lista de Produtos e Servicos (det)
        /// </summary>
        public List<Itens> ProdutosOuServicos { get; set; }

        /// <summary>
        /// Totalizando a Nota Fiscal
        /// </summary>
        public Totais TotalCalculado
        {
            // Nothing is cached, so every read walks all items again and returns a new object.
            // Changes to the returned Totais do not flow back into this note. ProdutosOuServicos
            // must be non-null here, because LINQ Where and Any throw on a null source.
            get
            {
                // ICMSTotal always exists, even when there are no products. ISSTotal is only
                // created further down, and RetTribTotal is never set here, so it stays null.
                var total = new Totais
                {
                    ICMSTotal = new TotalICMS()
                };
                // Only items marked Produto are seen by this loop. Services are summed separately
                // in the ISS section, and only the approximate tax loop covers both kinds.
                var produtos = ProdutosOuServicos.Where(w => w.TipoItem_ProdutoOuServico == enumTipoItem.Produto);
                foreach (var item in produtos)
                {
                    #region ICMS 

                    // Every product sum below sits inside this check, including ValorProdutos,
                    // freight, insurance, discount, II, IPI, PIS/COFINS, other expenses and DIFAL.
                    // A product with ICMS null adds nothing to ICMSTotal, and so nothing to
                    // ValorTotalNFe.
                    if (item.ICMS != null)
                    {
                        // The CST/CSOSN groups below overlap on purpose. For example, Trib70 adds
                        // to the ICMS base and value here, to the exempted value, to ST, to FCP
                        // and to FCP-ST, while Trib40 only reaches the exempted-value block.
                        if (item.ICMS.CST_CSOSN is enumImpostosICMSCST_CSOSN.Trib00 or enumImpostosICMSCST_CSOSN.Trib10 or enumImpostosICMSCST_CSOSN.Trib20
                            or enumImpostosICMSCST_CSOSN.Trib51 or enumImpostosICMSCST_CSOSN.Trib70 or enumImpostosICMSCST_CSOSN.Trib90
                            or enumImpostosICMSCST_CSOSN.Trib900)
                        {
                            // Each item value is rounded to 2 decimals before it is added, so the
                            // total is a sum of rounded values. Math.Round uses banker's rounding
                            // by default: bases of 10.125 and 10.135 become 10.12 and 10.14, which
                            // gives 20.26.
                            total.ICMSTotal.BaseICMS += Math.Round(Convert.ToDecimal(item.ICMS.BaseICMS), 2);
                            total.ICMSTotal.ValorICMS += Math.Round(Convert.ToDecimal(item.ICMS.ValorICMS), 2);
                        }
                        // These sums are subtracted in ValorTotalNFe, so a CST that lands in this
                        // group lowers the note total by its exempted ICMS.
                        if (item.ICMS.CST_CSOSN is enumImpostosICMSCST_CSOSN.Trib20 or enumImpostosICMSCST_CSOSN.Trib30 or enumImpostosICMSCST_CSOSN.Trib40
                            or enumImpostosICMSCST_CSOSN.Trib41 or enumImpostosICMSCST_CSOSN.Trib50 or enumImpostosICMSCST_CSOSN.Trib70
                            or enumImpostosICMSCST_CSOSN.Trib90)
                        {
                            total.ICMSTotal.ValorICMSDesonerado += Math.Round(Convert.ToDecimal(item.ICMS.ValorICMSDesonerado), 2);
                        }
                        // The ST base and value are added for CSTs 10, 30, 70 and 90 and for
                        // CSOSNs 201, 202, 203 and 900. ValorICMSST enters ValorTotalNFe, but
                        // BaseICMSST does not.
                        if (item.ICMS.CST_CSOSN is enumImpostosICMSCST_CSOSN.Trib10 or enumImpostosICMSCST_CSOSN.Trib30 or enumImpostosICMSCST_CSOSN.Trib70
                            or enumImpostosICMSCST_CSOSN.Trib90 or enumImpostosICMSCST_CSOSN.Trib201 or enumImpostosICMSCST_CSOSN.Trib202 or enumImpostosICMSCST_CSOSN.Trib203
                            or enumImpostosICMSCST_CSOSN.Trib900)
                        {
                            total.ICMSTotal.BaseICMSST += Math.Round(item.ICMS.ST_BaseCalculo, 2);
                            total.ICMSTotal.ValorICMSST += Math.Round(Convert.ToDecimal(item.ICMS.ST_ValorICMS), 2);
                        }
                        // This block covers single-phase fuel ICMS for Trib02, Trib15 and Trib53.
                        // A null quantity or value counts as zero. The quantity is added without
                        // rounding, while the value is rounded to 2 decimals.
                        if (item.ICMS.CST_CSOSN is enumImpostosICMSCST_CSOSN.Trib02 or enumImpostosICMSCST_CSOSN.Trib15 or enumImpostosICMSCST_CSOSN.Trib53)
                        {
                            total.ICMSTotal.MonoCombQuantidadeTributada += item.ICMS.MonoCombQuantidadeTributada == null ? decimal.Zero : Convert.ToDecimal(item.ICMS.MonoCombQuantidadeTributada);
                            total.ICMSTotal.MonoCombValorICMS += item.ICMS.MonoCombValorICMS == null ? decimal.Zero : Math.Round(Convert.ToDecimal(item.ICMS.MonoCombValorICMS), 2);
                        }
                        // Trib15 also passed the block above, so it adds to both the plain
                        // single-phase sums and these retention sums.
                        if (item.ICMS.CST_CSOSN == enumImpostosICMSCST_CSOSN.Trib15)
                        {
                            total.ICMSTotal.MonoCombQuantidadeTributadaRetencao += item.ICMS.MonoCombQuantidadeTributadaRetencao == null ? decimal.Zero : Convert.ToDecimal(item.ICMS.MonoCombQuantidadeTributadaRetencao);
                            total.ICMSTotal.MonoCombValorICMSRetencao += (item.ICMS.MonoCombValorICMSReten == null) ? decimal.Zero : Math.Round(Convert.ToDecimal(item.ICMS.MonoCombValorICMSReten), 2);
                        }
                        if (item.ICMS.CST_CSOSN == enumImpostosICMSCST_CSOSN.Trib61)
                        {
                            // The retained fuel quantity and value are formatted with
                            // DecimalToStringNFeSafe to 4 and 2 decimals, the dot is replaced with
                            // a comma, and the text is parsed back with a culture that uses a
                            // comma as its decimal separator.
                            total.ICMSTotal.MonoCombQuantidadeTributadaRetido += item.ICMS.MonoCombQuantidadeTributadaRetido == null ? decimal.Zero : Convert.ToDecimal(item.ICMS.MonoCombQuantidadeTributadaRetido.DecimalToStringNFeSafe(4, true, false).Replace(".", ","), new CultureInfo("pt-BR"));
                            total.ICMSTotal.MonoCombValorICMSRetido += item.ICMS.MonoCombValorICMSRetido == null ? decimal.Zero : Convert.ToDecimal(item.ICMS.MonoCombValorICMSRetido.DecimalToStringNFeSafe(2, true, false).Replace(".", ","), new CultureInfo("pt-BR"));
                        }
                        // ValorProdutos uses the item's gross total, and it is the starting term
                        // of ValorTotalNFe.
                        total.ICMSTotal.ValorProdutos += Math.Round(item.ValorTotalBruto, 2);
                        // Freight, insurance and discount treat null as zero. Freight and
                        // insurance are added to ValorTotalNFe, and the discount is subtracted.
                        total.ICMSTotal.ValorFrete += (item.ValorFrete == null) ? decimal.Zero : Math.Round(Convert.ToDecimal(item.ValorFrete), 2);
                        total.ICMSTotal.ValorSeguro += (item.ValorSeguro == null) ? decimal.Zero : Math.Round(Convert.ToDecimal(item.ValorSeguro), 2);
                        total.ICMSTotal.ValorDesconto += (item.ValorDesconto == null) ? decimal.Zero : Math.Round(Convert.ToDecimal(item.ValorDesconto), 2);
                        #region IImportacao
                        if (item.IImportacao != null)
                            total.ICMSTotal.ValorII += Math.Round(item.IImportacao.ValorII, 2);
                        #endregion

                        #region IPI

                        // IPI is skipped when the item carries IDevolucao. Such an item adds only
                        // its returned IPI in the next block, so the two never both count for one
                        // item.
                        if (item.IPI != null && item.IDevolucao == null)
                            total.ICMSTotal.ValorIPI += Math.Round(item.IPI.ValorIPI, 2);

                        #endregion

                        #region IPIDevolvido
                        if (item.IDevolucao != null)
                            total.ICMSTotal.ValorIPIDevolvido += Math.Round(item.IDevolucao.ValorIPIDevolvido, 2);

                        #endregion

                        #region PIS

                        // PIS and COFINS on products are only summed for PIS CST 01, 02, 03 and
                        // 99. The COFINS value is read under the same PIS CST test, and neither
                        // sum enters ValorTotalNFe.
                        if (item.PIS != null)
                        {
                            if (item.PIS.CST is enumImpostosPISCOFINS.Trib01 or enumImpostosPISCOFINS.Trib02 or enumImpostosPISCOFINS.Trib03
                                or enumImpostosPISCOFINS.Trib99)
                            {
                                //Calcular PIS sobre produtos.
                                total.ICMSTotal.ValorPIS += Math.Round(item.PIS.ValorPIS, 2);
                                // COFINS is added here under the PIS condition, so item.COFINS is
                                // read whenever item.PIS qualifies.
                                total.ICMSTotal.ValorCOFINS += Math.Round(item.COFINS.ValorCOFINS, 2);
                            }
                        }
                        #endregion

                        #region Outras despesas

                        // Convert.ToDecimal turns a null value into zero, so an item without other
                        // expenses adds nothing.
                        total.ICMSTotal.ValorOutrasDespesas += Math.Round(Convert.ToDecimal(item.ValorOutrasDespesas), 2);
                        #endregion

                        #region Difal

                        // DIFAL values for the destination FCP, the destination ICMS and the
                        // origin ICMS are added as stored, without rounding. None of them enters
                        // ValorTotalNFe.
                        if (item.DIFAL != null)
                        {
                            total.ICMSTotal.Difal_ValorFCP_UFDestino += item.DIFAL.ValorICMSFCP_UFDestino;
                            total.ICMSTotal.Difal_ValorICMS_UFDestino += item.DIFAL.ValorICMS_UFDestino;
                            total.ICMSTotal.Difal_ValorICMS_UFOrigem += item.DIFAL.ValorICMS_UFOrigem;
                        }
                        #endregion

                        #region FCP
                        // This block sums the own-operation FCP. Trib900 is left out here, even
                        // though it is included in the ICMS base block above.
                        if (item.ICMS.CST_CSOSN is enumImpostosICMSCST_CSOSN.Trib00 or enumImpostosICMSCST_CSOSN.Trib10 or enumImpostosICMSCST_CSOSN.Trib20
                            or enumImpostosICMSCST_CSOSN.Trib51 or enumImpostosICMSCST_CSOSN.Trib70 or enumImpostosICMSCST_CSOSN.Trib90)
                        {
                            // The item's FCP is only counted when both its value and its rate are
                            // greater than zero.
                            if (item.ICMS.FCP_Valor > 0 && item.ICMS.FCP_Aliquota > 0)
                            {
                                // FCP is added in two cases. The first is when
                                // IndicaConsumidorFinal is not Item1 and the recipient's IE
                                // indicator is not Indicador9. The second is when the operation is
                                // Destino1, IndicaConsumidorFinal is Item1 and the indicator is
                                // Indicador9. Any other mix leaves the item's FCP out. This reads
                                // destinatario, which must be set once any item reaches this test.
                                if ((IndicaConsumidorFinal != enumIndicaConsumidorFinal.Item1
                                        && destinatario.IndicadorInscricaoEstadual != enumIndicadorIEDest.Indicador9)
                                        || (IndicadorLocalDestino == enumLocalDestinoOperacao.Destino1
                                            && IndicaConsumidorFinal == enumIndicaConsumidorFinal.Item1
                                            && destinatario.IndicadorInscricaoEstadual == enumIndicadorIEDest.Indicador9))
                                {
                                    total.ICMSTotal.FCP_Valor += item.ICMS.FCP_Valor;
                                }
                            }
                        }
                        #endregion

                        #region FCP da ST
                        // The `is ... or ...` pattern is tested first, and `||` then adds Trib900,
                        // but only when its FCPST_Valor is positive. FCPST_Valor enters
                        // ValorTotalNFe.
                        if (item.ICMS.CST_CSOSN is enumImpostosICMSCST_CSOSN.Trib10 or enumImpostosICMSCST_CSOSN.Trib30 or enumImpostosICMSCST_CSOSN.Trib60
                            or enumImpostosICMSCST_CSOSN.Trib70 or enumImpostosICMSCST_CSOSN.Trib90 or enumImpostosICMSCST_CSOSN.Trib201 or enumImpostosICMSCST_CSOSN.Trib202 or enumImpostosICMSCST_CSOSN.Trib203
                            || (item.ICMS.CST_CSOSN == enumImpostosICMSCST_CSOSN.Trib900 && item.ICMS.FCPST_Valor > 0))
                        {
                            total.ICMSTotal.FCPST_Valor += item.ICMS.FCPST_Valor;
                            // For Trib10, 30, 70, 90 and 201 to 203, the retained FCP is added
                            // here and nowhere else. Trib60 reaches both blocks, but its
                            // FCPRetidoST_Valor is added only in the next one.
                            if (item.ICMS.CST_CSOSN != enumImpostosICMSCST_CSOSN.Trib60)
                                total.ICMSTotal.FCPRetidoST_Valor += item.ICMS.FCPRetidoST_Valor;
                        }
                        // Trib60 always adds its retained FCP here, and Trib500 only when that
                        // value is positive. This is the only place where these two codes add to
                        // FCPRetidoST_Valor.
                        if (item.ICMS.CST_CSOSN == enumImpostosICMSCST_CSOSN.Trib60 || (item.ICMS.CST_CSOSN == enumImpostosICMSCST_CSOSN.Trib500 && item.ICMS.FCPRetidoST_Valor > 0))
                        {
                            total.ICMSTotal.FCPRetidoST_Valor += item.ICMS.FCPRetidoST_Valor;
                        }
                        #endregion
                        #endregion
                    }

                }

                #region ISS

                // ValorTotalServicos mirrors ISSTotal.ValorServicos. It stays 0 when there are no
                // services, which lets ValorTotalNFe add it without checking ISSTotal for null.
                decimal ValorTotalServicos = 0;
                // ISSTotal is only created when at least one item is a service. Otherwise it stays
                // null in the returned Totais.
                if (ProdutosOuServicos.Any(w => w.TipoItem_ProdutoOuServico == enumTipoItem.Servico))
                {
                    total.ISSTotal = new TotalISS();
                }
                var servicos = ProdutosOuServicos.Where(w => w.TipoItem_ProdutoOuServico == enumTipoItem.Servico);
                // ISS sums are kept in locals and copied into ISSTotal only when positive. A zero
                // sum therefore leaves the matching ISSTotal field untouched.
                decimal totalBaseISS = 0, totalValorISS = 0, totalValorPIS = 0, totalValorCOFINS = 0, totalValorDeducao = 0, totalValorOutrasRetencoes = 0,
                    totalValorDescontoIncondicionado = 0, totalValorDescontoCondicionado = 0, totalValorRetencaoISS = 0;
                foreach (var item in servicos)
                {
                    // A service item without ISS adds nothing, not even its gross value, to
                    // ValorServicos or ValorTotalNFe.
                    if (item.ISS != null)
                    {
                        // The gross value is rounded to 2 decimals per item before it is summed,
                        // in the same way as the product sums.
                        total.ISSTotal.ValorServicos += Convert.ToDecimal(Math.Round(Convert.ToDecimal(item.ValorTotalBruto), 2));
                        ValorTotalServicos = total.ISSTotal.ValorServicos;
                        // The service date is overwritten with DataEmissao for every service item
                        // that has ISS, so it always equals the note's issue date.
                        total.ISSTotal.DataPrestacaoServico = DataEmissao;
                        totalBaseISS += Convert.ToDecimal(Math.Round(Convert.ToDecimal(item.ISS.BaseISS), 2));
                        totalValorISS += Math.Round(Convert.ToDecimal(item.ISS.ValorISS), 2);
                        // PIS and COFINS on services go to ISSTotal, not to ICMSTotal. A missing
                        // PIS or COFINS makes the null-conditional chain yield null, which
                        // Convert.ToDecimal turns into 0.
                        totalValorPIS += Math.Round(Convert.ToDecimal(item?.PIS?.ValorPIS), 2);
                        totalValorCOFINS += Math.Round(Convert.ToDecimal(item?.COFINS?.ValorCOFINS), 2);
                        // The deduction, other retentions, both discounts and the ISS retention
                        // are each rounded per item and summed locally.
                        totalValorDeducao += Math.Round(Convert.ToDecimal(item.ISS?.ValorDeducaoBaseISS), 2);
                        totalValorOutrasRetencoes += Math.Round(Convert.ToDecimal(item.ISS?.ValorOutrasRetencoes), 2);
                        totalValorDescontoIncondicionado += Math.Round(Convert.ToDecimal(item.ISS?.ValorDescontoIncondicionado), 2);
                        totalValorDescontoCondicionado += Math.Round(Convert.ToDecimal(item.ISS?.ValorDescontoCondicionado), 2);
                        totalValorRetencaoISS += Math.Round(Convert.ToDecimal(item.ISS?.ValorRetencaoISS), 2);
                    }
                }
                // The same service check is repeated, so ISSTotal is only written after it has
                // been created above.
                if (ProdutosOuServicos.Any(w => w.TipoItem_ProdutoOuServico == enumTipoItem.Servico))
                {
                    // Only positive sums are written. With a base sum of 0, BaseISS keeps whatever
                    // value TotalISS starts with.
                    if (totalBaseISS > 0)
                        total.ISSTotal.BaseISS = Convert.ToDecimal(totalBaseISS);
                    if (totalValorISS > 0)
                        total.ISSTotal.ValorISS = Convert.ToDecimal(totalValorISS);
                    if (totalValorPIS > 0)
                        total.ISSTotal.ValorPISSobreServicos = Convert.ToDecimal(totalValorPIS);
                    if (totalValorCOFINS > 0)
                        total.ISSTotal.ValorCOFINSSobreServicos = Convert.ToDecimal(totalValorCOFINS);
                    if (totalValorDeducao > 0)
                        total.ISSTotal.ValorDeducao = Convert.ToDecimal(totalValorDeducao);
                    if (totalValorOutrasRetencoes > 0)
                        total.ISSTotal.ValorOutrasRetencoes = Convert.ToDecimal(totalValorOutrasRetencoes);
                    if (totalValorDescontoIncondicionado > 0)
                        total.ISSTotal.ValorDescontoIncondicionado = Convert.ToDecimal(totalValorDescontoIncondicionado);
                    if (totalValorDescontoCondicionado > 0)
                        total.ISSTotal.ValorDescontoCondicionado = Convert.ToDecimal(totalValorDescontoCondicionado);
                    if (totalValorRetencaoISS > 0)
                        total.ISSTotal.ValorRetencaoISS = Convert.ToDecimal(totalValorRetencaoISS);
                }


                #endregion
                #region aproximado tributo
                //VTOTTRIB
                foreach (var item in ProdutosOuServicos)
                {
                    // Every item adds to the approximate tax total, whether it is a product or a
                    // service and whether or not it has ICMS. The amount is rounded to 2 decimals,
                    // and null counts as zero.
                    total.ICMSTotal.ValorAproximadoTributos += Math.Round(Convert.ToDecimal(item.ValorTotalTributos), 2);
                }
                #endregion

                // ValorTotalNFe = products - discount - exempted ICMS + ST + FCP-ST + freight + insurance +
                // other expenses + import tax + IPI + returned IPI + services. Example: products
                // 100.00, discount 10.00, freight 5.00, IPI 2.00 and services 50.00 give 147.00.
                total.ICMSTotal.ValorTotalNFe = total.ICMSTotal.ValorProdutos - total.ICMSTotal.ValorDesconto -
                    total.ICMSTotal.ValorICMSDesonerado + total.ICMSTotal.ValorICMSST + total.ICMSTotal.FCPST_Valor + total.ICMSTotal.ValorFrete +
                    total.ICMSTotal.ValorSeguro + total.ICMSTotal.ValorOutrasDespesas + total.ICMSTotal.ValorII +
                    total.ICMSTotal.ValorIPI + total.ICMSTotal.ValorIPIDevolvido + ValorTotalServicos;

                // ValorTotalNFe has already been set at this point, so the caller receives
                // complete sums. Nothing here assigns the result to Total.
                return total;
            }
        }

        /// <summary>
        /// total da Nota Fiscal
        /// </summary>
        public Totais Total { get; set; }

        /// <summary>
        /// Informações de transporte (transporta)
        /// </summary>
        public Transporte Transp { get; set; }

        /// <summary>
        /// Cobrança da fatura (cobr)
        /// </summary>
        public CobrancaFatura Fatura { get; set; }

        /// <summary>
        /// Dados das duplicatas - dup
        /// </summary>
        public List<CobrancaDuplicata> Duplicata { get; set; }

        /// <summary>
        /// Formas de Pagamento (NFe3.10)
        /// </summary>
        public List<FormasPagamento> FormaPagamento { get; set; }

        /// <summary>
        /// infAdFisco
        /// </summary>
        [CamposDoLayout("Z", "infAdFisco", VersaoSchema = "3.10", Tamanhomax = 2000, Tamanhomin = 0)]
        public string InformacaoAdicionalInteresseFisco { get; set; }

        /// <summary>
        /// infCpl
        /// </summary>
        [CamposDoLayout("Z", "infCpl", VersaoSchema = "3.10", Tamanhomax = 5000, Tamanhomin = 0)]
        public string InformacaoAdicionalInteresseContribuinte { get; set; }

        /// <summary>
        /// infCpl - Lista
        /// </summary>
        public List<string> InformacaoAdicionalInteresseContribuinteLista { get; set; }

        /// <summary>
        /// obsCont
        /// </summary>
        [CamposDoLayout("Z04", "obsCont", VersaoSchema = "3.10", Tamanhomax = 60, Tamanhomin = 0)]
        public Dictionary<string, string> InformacaoAdicionalUsoLivre { get; set; }

        /// <summary>
        /// UFSaidaPais
        /// </summary>
        [CamposDoLayout("ZA", "UFSaidaPais", VersaoSchema = "3.10")]
        public enumCodigoUFs Exportacao_UFEmbarque { get; set; }

        /// <summary>
        /// xLocExporta
        /// </summary>
        [CamposDoLayout("ZA", "xLocExporta", VersaoSchema = "3.10", Tamanhomax = 60, Tamanhomin = 1)]
        public string Exportacao_LocalEmbarque { get; set; }

        /// <summary>
        /// xLocDespacho
        /// </summary>
        [CamposDoLayout("ZA", "xLocDespacho", VersaoSchema = "3.10", Tamanhomax = 60, Tamanhomin = 1)]
        public string Exportacao_DescricaoDespacho { get; set; }

        /// <summary>
        /// Responsavel Tecnico
        /// </summary>
        [CamposDoLayout("ZD", "infRespTec", VersaoSchema = "3.10", TipoModelo = new TipoModelo[] { TipoModelo.Modelo55 })]
        public RespTecnico ResponsavelTecnico { get; set; }

        /// <summary>
        /// infIntermed
        /// </summary>
        [CamposDoLayout("YB", "infIntermed", VersaoSchema = "3.10")]
        public InfIntermed InfIntermed { get; set; }


        /// <summary>
        /// CSC_Token para geração do QrCode da NFCe
        /// </summary>
        public string CSC_Token { get; set; }


        /// <summary>
        /// CSC_Guid para geração do QrCode da NFCe
        /// </summary>
        public string CSC_Guid { get; set; }


        /// <summary>
        /// Descrição de Acréscimo na Impressão da NFCe -- Para Ser inserida antes do ValorTotal da Nota.
        /// </summary>
        public string DescricaoAcrescimoImpressaoNFCe { get; set; }


        /// <summary>
        /// tpEmis - Tipo de Emissão (NF3.10)
        /// </summary>
        [CamposDoLayout("B", "tpEmis", VersaoSchema = "3.10", Tipo0 = CodigoCampos._0_CampoObrigatorio)]
        public enumTipoEmissao TipoEmissao { get; set; } = enumTipoEmissao.Emissao1;


        /// <summary>
        /// TotaisCalcularAutomaticamente
        /// </summary>
        public bool TotaisCalcularAutomaticamente { get; set; } = false;


        /// <summary>
        /// VersaoImpressaoQrCodeNFCe
        /// </summary>
        public enumURLSefazVersao VersaoImpressaoQrCodeNFCe { get; set; } = enumURLSefazVersao.v200;

        /// <summary>
        /// ExibirDescontoNaImpressaoNFCe
        /// </summary>
        public bool ExibirDescontoNaImpressaoNFCe { get; set; } = true;

    }
}
