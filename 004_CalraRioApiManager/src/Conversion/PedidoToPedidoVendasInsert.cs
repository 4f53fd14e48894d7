/*
 * Builds a PedidoVendasInsert request from a local sale order (Pedido), its receivables, card
 * list, company, remote payment-method list and item compositions. DoConversion copies header
 * fields, then PopularItens builds one item per order item and PopularPagamentos builds the
 * payment list. Each payment either expands into one entry per matching receivable or becomes a
 * single entry built from the Pagamento itself. Card data and payment-method lookups then refine
 * that entry. Several helpers query the local database, and the conversion writes back onto its
 * inputs (cancel user, payment Tag, item surcharge percent, receivable installment values).
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.API.Models.BriveVo;
using Mireria.Configuracao;
using Mireria.DataManager.Controle;
using Mireria.DataManager.Modelo;
using Mireria.DataManager.Util;
using CalraRio.ApiManager.Conversion.Util;
using System;
using System.Collections.Generic;
using System.Linq;
using Empresa = Mireria.DataManager.Modelo.Empresa;

namespace CalraRio.ApiManager.Conversion
{
    /// <summary>
    /// Holds no state beyond the constants below, so every DoConversion call starts from a fresh
    /// model.
    /// </summary>
    public static class PedidoToPedidoVendasInsert
    {
        /// <summary>
        /// Matched with Contains against the local payment description, so any description holding
        /// this text qualifies.
        /// </summary>
        private const string FORMA_PAGAMENTO_DUPLICATA_MIRERIA = "DUPLICATA";
        private const string FORMA_PAGAMENTO_DUPLICATA_BRIVEVO = "DUPLICATA";
        /// <summary>
        /// A local description exactly equal to this skips the by-name lookup in
        /// PopularTipoFormaPagamento and goes straight to the lookup by NFC-e code.
        /// </summary>
        private const string FORMA_PAGAMENTO_CARTAO_BRIVEVO = "CARTÃO";

    
    
        /// <summary>
        /// modeloDataManager, its Pagamentos and Itens, and modeloEmpresaDataManager are
        /// dereferenced without checks. listaContasReceber, listaFormasPagamentoBriveVo and
        /// listaComposicao may be null and are then simply skipped.
        /// </summary>
        public static PedidoVendasInsert DoConversion(Pedido modeloDataManager, List<ContasReceber> listaContasReceber, List<Cartao> listaCartoes, Empresa modeloEmpresaDataManager, List<BriveVoFormaPagamento> listaFormasPagamentoBriveVo,List<PedidoItemComposicao> listaComposicao)
        {
            PedidoVendasInsert modeloBriveVo = new PedidoVendasInsert();

            modeloBriveVo.empresa_id = modeloEmpresaDataManager.ID;
            // Falls back to 0 when the order has no Vendedor, and the result is narrowed to int.
            modeloBriveVo.usuario_id = (int)(modeloDataManager?.Vendedor?.BriveVoUsuarioID ?? 0);
            modeloBriveVo.usuario_lancamento_id = $"{modeloDataManager.BriveVoLancamentoUsuarioID}";
            modeloBriveVo.funcionario_id = modeloDataManager.VendedorID;
            // The NFC-e number, formatted as a string, fills both numero_nfe and numero_documento.
            modeloBriveVo.numero_nfe = $"{modeloDataManager.NFCe_NRO}";
            modeloBriveVo.numero_documento = $"{modeloDataManager.NFCe_NRO}";
            // A VendedorID of 0 means no seller and gives commission 0 without a database query.
            // Any other ID is looked up through GetVendedor.
            modeloBriveVo.comissao_atendente = (modeloDataManager.VendedorID == 0 ? 0 : GetVendedor(modeloDataManager.VendedorID).BriveVoPercentualComissao);
            modeloBriveVo.atendente_mesa = $"{modeloDataManager.VendedorID}";
            // GetVendedor returns null for code 0, so an order without a courier gets a null
            // codigo_entregador here and commission 0 on the next line. Each of the two lines runs
            // its own lookup.
            modeloBriveVo.codigo_entregador = GetVendedor(modeloDataManager.EntregadorCodigo)?.ID;
            modeloBriveVo.comissao_entregador = GetVendedor(modeloDataManager.EntregadorCodigo)?.BriveVoPercentualComissao ?? decimal.Parse("0");
            // GetIndicador turns code 0 into null, so an order without a referrer sends no
            // codigo_indicador.
            modeloBriveVo.codigo_indicador = GetIndicador(modeloDataManager.CodigoIndicador);
            modeloBriveVo.comissao_indicador = modeloDataManager.ComissaoIndicador;
            modeloBriveVo.numero_mesa = modeloDataManager.Mesa;
            modeloBriveVo.numero_comanda = modeloDataManager.NumeroComanda;
            modeloBriveVo.origem_venda = modeloDataManager.IntegracaoDelivery;
            modeloBriveVo.quantidade_pessoas = modeloDataManager.QtdPessoas;
            modeloBriveVo.quantidade_comandas = modeloDataManager.QtdComandas;
            modeloBriveVo.numero_pre_venda = modeloDataManager.PreVendaNumero;
            modeloBriveVo.serie = modeloDataManager.NFCe_Serie;
            // Payments are flagged for relaunch only when the order came from a pre-sale, meaning
            // a pre-sale number above 0.
            modeloBriveVo.relancar_pagamento = (modeloBriveVo.numero_pre_venda > 0 ? true : false);
            if (modeloDataManager.Cliente != null)
            {
                modeloBriveVo.api_cliente_cpf = modeloDataManager.Cliente.CNPJ;
                modeloBriveVo.api_cliente_nome = modeloDataManager.Cliente.NomeFantasia;
            }
            // A client document that is empty or the eleven-zero value counts as missing. The
            // document typed on the NFC-e then replaces it, but only if that one is present.
            if ((string.IsNullOrEmpty(modeloBriveVo.api_cliente_cpf) || modeloBriveVo.api_cliente_cpf.Equals("00000000000")) && !string.IsNullOrEmpty(modeloDataManager.NFCe_Documento))
            {
                modeloBriveVo.api_cliente_cpf = modeloDataManager.NFCe_Documento;
            }
            // The same ClienteID fills both cliente_id and api_cliente_id.
            modeloBriveVo.cliente_id = modeloDataManager.ClienteID;
            modeloBriveVo.api_cliente_id = modeloDataManager.ClienteID;
            // The date part comes from DataVenda and the time-of-day from HoraVenda. Milliseconds
            // are dropped before the Unix timestamp conversion.
            DateTime parsedDateTime = new DateTime(modeloDataManager.DataVenda.Year, modeloDataManager.DataVenda.Month,
            modeloDataManager.DataVenda.Day, modeloDataManager.HoraVenda.Hour, modeloDataManager.HoraVenda.Minute, modeloDataManager.HoraVenda.Second);
            modeloBriveVo.api_data_hora_venda = DateUtils.DateTimeToUnixTimestamp(parsedDateTime).ToString();
            modeloBriveVo.api_guid = modeloDataManager.Chave;
            modeloBriveVo.parent_guid = modeloDataManager.ChaveSMobile;
            modeloBriveVo.observacao = modeloDataManager.Mensagem;
            modeloBriveVo.xml_autorizado = modeloDataManager.NFCe_XML;
            modeloBriveVo.mensagem_erro = modeloDataManager.NFCe_MsgErro;
            modeloBriveVo.codigo_status = modeloDataManager.NFCe_cStat;
            // Sent as the string "0", and changed to "1" only in the cancellation branch below.
            modeloBriveVo.cancelada = "0";
            // caixa_funcoes_id stays at its default unless the cash-register id is positive.
            if (modeloDataManager.IntegracaoCaixaId > 0)
                modeloBriveVo.caixa_funcoes_id = modeloDataManager.IntegracaoCaixaId;

            // Replaces the substring RESTAURANTE with DELIVERY, so "RESTAURANTE" becomes
            // "DELIVERY". Other values pass through unchanged and null stays null.
            modeloBriveVo.integracao_delivery = modeloDataManager.IntegracaoDelivery?.Replace("RESTAURANTE", "DELIVERY");

            if (modeloDataManager.cancelado)
            {
                // Writes the cashier's name back onto the source order when no cancel user was
                // recorded, so the ID lookup below has a name to search.
                if (string.IsNullOrEmpty(modeloDataManager.CancelamentoUsuario)) modeloDataManager.CancelamentoUsuario = modeloDataManager.UsuarioCaixa;
                modeloBriveVo.cancelada = "1";
                modeloBriveVo.usuario_cancelamento_id = GetIdUsuarioCancelamento(modeloDataManager.CancelamentoUsuario);
                modeloBriveVo.xml_cancelamento = modeloDataManager.NFCe_Xml_Cancelamento;
                // Formatted with a numeric UTC offset (zzz), unlike the sale time, which is sent
                // as a Unix timestamp.
                modeloBriveVo.data_hora_cancelamento = modeloDataManager.CancelamentoDataHora.ToString("yyyy-MM-ddTHH:mm:sszzz");

                // Only cancelled orders lose parent_guid, and only when the configuration flag is
                // on.
                if (MireriaConfig.SAT_Ativado)
                {
                    modeloBriveVo.parent_guid = null;
                }
            }

            // Without a Vendedor, percentual_comissao_venda keeps its default value.
            if (modeloDataManager.Vendedor != null) modeloBriveVo.percentual_comissao_venda = modeloDataManager.Vendedor.BriveVoPercentualComissao;

            modeloBriveVo.tipo_preco = modeloDataManager.TipoPrecoVenda;
            // Items are built first, then payments. Each helper replaces its own list, so calling
            // one twice discards earlier entries.
            PopularItens(ref modeloBriveVo, modeloDataManager, listaComposicao, modeloEmpresaDataManager);
            PopularPagamentos(ref modeloBriveVo, modeloDataManager, listaContasReceber, listaFormasPagamentoBriveVo, listaCartoes);

            return modeloBriveVo;

        }

        private static int? GetIndicador(int codigoIndicador)
        {
            if (codigoIndicador == 0)
                return null;
            return codigoIndicador;
        }

        private static Vendedor GetVendedor(int entregadorCodigo)
        {
            if (entregadorCodigo == 0)
                return null;
            return ControleFactory<Vendedor>.GetLocal().BuscarById(entregadorCodigo);
        }

        /// <summary>
        /// Walks the distinct payment descriptions in order of first appearance and handles every
        /// payment of each description together. For example, [DINHEIRO, CARTÃO, DINHEIRO] is
        /// handled as DINHEIRO, DINHEIRO, CARTÃO. The count per description becomes the denominator
        /// of numero_parcela.
        /// </summary>
        private static void PopularPagamentos(ref PedidoVendasInsert modeloBriveVo, Pedido modeloDataManager, 
            List<ContasReceber> listaContasReceber, List<BriveVoFormaPagamento> listaFormasPagamentoBriveVo, List<Cartao> listaCartoes)
        {
            modeloBriveVo.pagamento = new List<PedidoVendasPagamentoInsert>();

            // GroupBy followed by First gives one representative per description. That
            // representative is used only for its Descricao.
            foreach (Pagamento formaPagamento in modeloDataManager.Pagamentos.GroupBy(pag => pag.Descricao).Select(grp => grp.First()))
            {
                var listaPagamentosComMesmaFormaPagamento = modeloDataManager.Pagamentos.Where(e => e.Descricao == formaPagamento.Descricao).ToList();
                var totalPagamentosComMesmaFormaPagamento = listaPagamentosComMesmaFormaPagamento.Count();

                foreach (Pagamento pagamentoDataManager in listaPagamentosComMesmaFormaPagamento)
                {
                    if (listaContasReceber != null)
                    {
                        // A receivable belongs to this payment when its ChavePagamentoID equals
                        // the payment's ChaveSMobile. Any match moves the whole payment into the
                        // receivables path, and continue skips the direct build.
                        var listaFiltrada = listaContasReceber.Where(e => e.ChavePagamentoID == pagamentoDataManager.ChaveSMobile).ToList();

                        if (listaFiltrada.Count() > 0)
                        {
                            //SE PDV_GerarReceber for TRUE vai de N parcelas, se for false a variavel listaFiltrada vai conter apenas 1 elemento
                            PopularPagamentosFromContasReceber(ref listaFiltrada, pagamentoDataManager, ref modeloBriveVo, listaCartoes, listaFormasPagamentoBriveVo);
                            continue;
                        }
                    }

                    var modelo = new PedidoVendasPagamentoInsert();

                    if (pagamentoDataManager.Tag == null)
                    {
                        // The Tag is loaded by description once and stored on the Pagamento, so
                        // later reads reuse it. GetTagPagamento throws when no FormaPagamento has
                        // that description.
                        pagamentoDataManager.Tag = GetTagPagamento(pagamentoDataManager.Descricao);
                    }

                    // This initial code may be replaced later by PopularInformacoesCartao (from
                    // tpCred) and by PopularTipoFormaPagamento (from the remote list).
                    modelo.api_codigo_pagamento = ((FormaPagamento)pagamentoDataManager.Tag).NFCe_tPag;
                    modelo.valor_parcela = pagamentoDataManager.ValorPago;
                    modelo.valor_recebido = pagamentoDataManager.ValorPago;
                    modelo.valor_pagamento = pagamentoDataManager.ValorPago;
                    modelo.api_nome_pagamento = pagamentoDataManager.Descricao;
                    modelo.tp_integra = pagamentoDataManager.TpIntegra.ToString();
                    // The single NumeroDocumento value fills the NSU, the CV and the card
                    // authorization code.
                    modelo.recibo_nsu = pagamentoDataManager.NumeroDocumento;
                    modelo.recibo_cv = pagamentoDataManager.NumeroDocumento;
                    modelo.cnpj_credenciadora_cartao = pagamentoDataManager.CNPJRedeAutorizadoraCartao;
                    // Holds the card name for now. The card helpers may overwrite it with the
                    // matched card's brand id or "99".
                    modelo.tipo_bandeira_cartao = pagamentoDataManager.NomeCartao;
                    modelo.codigo_autorizacao_cartao = pagamentoDataManager.NumeroDocumento;
                    modelo.recibo_valor = pagamentoDataManager.ValorPago;
                    modelo.recibo_valor_parcela = pagamentoDataManager.ValorPago;
                    modelo.primeiro_vencimento = DateUtils.ToDateSafeUSFormat(pagamentoDataManager.Vencimento, default(DateTime));
                    modelo.vencimento = DateUtils.ToDateSafeUSFormat(pagamentoDataManager.Vencimento, default(DateTime));
                    modelo.nome_credenciadora_cartao = pagamentoDataManager.Rede;
                    modelo.cnpj_instituicao_financeira = pagamentoDataManager.cnpj_instituicao_financeira;
                    modelo.codigo_autorizacao = pagamentoDataManager.codigo_autorizacao;
                    // A default(DateTime) due date means none was set, so both due-date fields
                    // fall back to the sale date.
                    if (pagamentoDataManager.Vencimento == default(DateTime))
                    {
                        modelo.primeiro_vencimento = DateUtils.ToDateSafeUSFormat(modeloDataManager.DataVenda, default(DateTime));
                        modelo.vencimento = DateUtils.ToDateSafeUSFormat(modeloDataManager.DataVenda, default(DateTime));
                    }
                    // Takes the largest NumeroParcelas over all payments of the order, not just
                    // this payment's own.
                    modelo.recibo_parcelas = modeloDataManager.Pagamentos.Max(e => e.NumeroParcelas);
                    modelo.calcular_vencimento = true;

                    // Runs before PopularTipoFormaPagamento because it can change
                    // api_codigo_pagamento, which that lookup may use.
                    PopularInformacoesCartao(ref modelo, pagamentoDataManager, listaCartoes);

                    modelo.parcelas = pagamentoDataManager.NumeroParcelas;
                    // Cancelled orders are always sent as a single installment with no due-date
                    // calculation, whatever the payment says.
                    if (modeloDataManager.cancelado)
                    {
                        modelo.calcular_vencimento = false;
                        modelo.parcelas = 1;
                    }
                    modelo.recibo_nome_emissor = pagamentoDataManager.SitefNomeBandeira;
                    // When receivables are generated, the label is this payment's NumeroParcelas
                    // over the number of payments with the same description. For example, 2 and 3
                    // give "02/03". Otherwise it is always "01/01".
                    if (pagamentoDataManager.TagTipada.PDV_GerarReceber)
                    {
                        modelo.numero_parcela = string.Format("{0}/{1}",
                            pagamentoDataManager.NumeroParcelas.ToString("00"), totalPagamentosComMesmaFormaPagamento.ToString("00"));
                    }
                    else
                    {
                        modelo.numero_parcela = "01/01";
                    }
                    PopularTipoFormaPagamento(ref modelo, pagamentoDataManager, listaFormasPagamentoBriveVo);

                    modelo.mfe_bandeira_cartao = pagamentoDataManager.MFeBandeiraCartao;
                    modelo.mfe_codigo_autorizacao_adquirente = pagamentoDataManager.MFeCodigoAutorizacaoAdquirente;
                    modelo.mfe_instituicao_financeira = pagamentoDataManager.MFeInstituicaoFinanceira;
                    modelo.mfe_codigo_nsu_adquirente = pagamentoDataManager.MFeCodigoNSUAdquirente;
                    modelo.mfe_codigo_nsu_sefaz = pagamentoDataManager.MFeCodigoNSUSefaz;
                    modelo.mfe_id_fechamento = pagamentoDataManager.MFeIDFechamento;
                    modelo.mfe_autorizacao_online = pagamentoDataManager.MFeAutorizacaoOnline;
                    // A POS id of 0 is sent as null instead of "0".
                    modelo.mfe_pos_id = pagamentoDataManager.MFePOSID == 0 ? null : pagamentoDataManager.MFePOSID.ToString();

                    modeloBriveVo.pagamento.Add(modelo);


                }

            }

        }

        /// <summary>
        /// Returns the first local FormaPagamento whose Descricao matches. First throws
        /// InvalidOperationException when there is none.
        /// </summary>
        private static object GetTagPagamento(string descricao)
        {
            return ControleFactory<FormaPagamento>.GetLocal().BuscarByField("Descricao", descricao).First();
        }

        /// <summary>
        /// Normalizes the receivable values, then converts each receivable into one payment entry
        /// numbered 1..N of N. For example, three receivables pass ("1","3"), ("2","3") and
        /// ("3","3"). Each entry then gets the same payment-method lookup before being appended.
        /// </summary>
        private static void PopularPagamentosFromContasReceber(ref List<ContasReceber> listaFiltrada, Pagamento pagamentoDataManager, ref PedidoVendasInsert modeloBriveVo, 
            List<Cartao> listaCartoes, List<BriveVoFormaPagamento> listaFormasPagamentoBriveVo)
        {
            // Runs before conversion so the entries carry the rounded installment values whose
            // total equals ValorPago.
            ValidarValoresParcelas(ref listaFiltrada, pagamentoDataManager);

            List<PedidoVendasPagamentoInsert> listaContasReceber = new List<PedidoVendasPagamentoInsert>();

            var numeroParcelaAtual = 0;
            foreach (var contaReceberDataManager in listaFiltrada)
            {
                numeroParcelaAtual++;

                listaContasReceber.Add(ContasReceberToPedidoVendasPagamento.DoConversion(pagamentoDataManager, contaReceberDataManager, numeroParcelaAtual.ToString(), listaFiltrada.Count().ToString(), listaCartoes));
            }

            listaContasReceber.ForEach(pag => PopularTipoFormaPagamento(ref pag, pagamentoDataManager, listaFormasPagamentoBriveVo));

            modeloBriveVo.pagamento.AddRange(listaContasReceber);
        }

        /// <summary>
        /// Produces one target item per order item, in order. A composition list is attached only
        /// when matching composition rows exist.
        /// </summary>
        private static void PopularItens(ref PedidoVendasInsert modeloBriveVo, Pedido modeloDataManager, List<PedidoItemComposicao> listaComposicao, Empresa modeloEmpresaDataManager)
        {
            modeloBriveVo.item = new List<PedidoVendasItemInsert>();

            foreach (PedidoItem itemDataManager in modeloDataManager.Itens)
            {
                var modelo = new PedidoVendasItemInsert();

                // GetIDProduto returns 0 when no store variation is found, so the grade id is then
                // sent as "0".
                modelo.produto_empresa_grade_id = GetIDProduto(itemDataManager).ToString();
                modelo.produto_id = itemDataManager.Mercadoria.ID.ToString();
                modelo.preco_compra = itemDataManager.Mercadoria.PrecoCompra;
                modelo.preco = itemDataManager.PrecoBruto;
                // A positive order-level discount percent replaces the item's own discount fields
                // (see CalcularDescontoItem).
                modelo.desconto_valor_item = CalcularDescontoItem(itemDataManager, modeloDataManager.DescontoPercentual);
                // An item with no surcharge percent but a price above the gross price takes the
                // company's service-charge rate. That rate is written back onto the item, so it is
                // reused by the next line.
                if (itemDataManager.AcrescimoPercentual == 0)
                {
                    if (itemDataManager.Preco > itemDataManager.PrecoBruto)
                    {
                        itemDataManager.AcrescimoPercentual = Convert.ToDecimal(modeloEmpresaDataManager.TaxaServico);
                    }
                }
                // PrecoBruto × Quantidade × percent / 100, rounded to two places through the
                // "0.00" format. For example, 3.33 × 1 × 10% = 0.333 gives 0.33.
                modelo.acrescimo_valor_item = decimal.Parse((itemDataManager.PrecoBruto * itemDataManager.Quantidade * (itemDataManager.AcrescimoPercentual / 100)).ToString("0.00"));
                modelo.quantidade = itemDataManager.Quantidade;
                modelo.comissao = itemDataManager.ComissaoItem;
                modelo.atendente_item = itemDataManager.AtendenteItemID;
                // GetVendedor returns null for attendant 0, giving commission 0.
                modelo.comissao_atendente = GetVendedor(itemDataManager.AtendenteItemID)?.BriveVoPercentualComissao ?? 0;
                modelo.cobrar_taxa_servico = itemDataManager.CobrarTaxaServico;
                modelo.tipo_promocao = GetTipoPromocao(itemDataManager.TipoPromocao);
                modelo.promocao_aplicada = GetTemPromocao(itemDataManager);
                modelo.valor_desconto_promocao = itemDataManager.DescontoPromocaoValor.ToString();

                if (listaComposicao != null && listaComposicao.Count > 0)
                {
                    // Composition rows belong to an item when their ChaveIDItem equals the item's
                    // ChaveSMobileItem.
                    var listComposicao = listaComposicao.Where(e => e.ChaveIDItem == itemDataManager.ChaveSMobileItem);

                    if (listComposicao.Any())
                    {
                        modelo.composicao = PopularComposicao(listComposicao, modeloEmpresaDataManager);
                    }
                }

                modeloBriveVo.item.Add(modelo);

            }

        }

        /// <summary>
        /// VALIDADE promotions follow the item's TemPromocao flag. Every other type counts as
        /// promoted only when the promotional discount value is above 0.
        /// </summary>
        private static string GetTemPromocao(PedidoItem itemDataManager)
        {
            if (itemDataManager.TipoPromocao == "VALIDADE")
                return itemDataManager.TemPromocao ? "1" : "0";
            else if (itemDataManager.DescontoPromocaoValor > 0)
                return "1";
            else
                return "0";

        }

        /// <summary>
        /// Maps the local promotion labels to target codes by exact, case-sensitive comparison.
        /// Empty, null or unknown labels all give an empty string.
        /// </summary>
        private static string GetTipoPromocao(string tipoPromocao)
        {
            if (string.IsNullOrEmpty(tipoPromocao))
                return string.Empty;
            else if (tipoPromocao == "LEVE MAIS PAGUE MENOS")
                return "MAISPORMENOS";
            else if (tipoPromocao == "VALIDADE")
                return "PERCENTUAL";
            else if (tipoPromocao == "A PARTIR DE")
                return "APARTIRDE";
            else if (tipoPromocao == "MULTIPLOS DE")
                return "MULTIPLOSDE";

            return string.Empty;
        }

        /// <summary>
        /// Builds one composition entry per source row. The long IDs are narrowed to int.
        /// </summary>
        private static List<PedidoVendasItemComposicaoInsert> PopularComposicao(IEnumerable<PedidoItemComposicao> listaComposicaoDataManager, Empresa modeloEmpresaDataManager)
        {
            List<PedidoVendasItemComposicaoInsert> listaCompoosicao = new List<PedidoVendasItemComposicaoInsert>();

            foreach (var composicaoDataManager in listaComposicaoDataManager)
            {
                var composicaoModelo = new PedidoVendasItemComposicaoInsert();
                composicaoModelo.produto_id = (int)composicaoDataManager.MercadoriaComposicaoID;
                composicaoModelo.produto_empresa_grade_id = (int)GetProdutoEmpresaGradeId(composicaoDataManager.MercadoriaComposicaoID, modeloEmpresaDataManager.Nome);
                composicaoModelo.quantidade = composicaoDataManager.Quantidade;

                listaCompoosicao.Add(composicaoModelo);
            }

            return listaCompoosicao;
        }

        /// <summary>
        /// Looks up the store-specific product row for this product and company name. When there is
        /// none, the plain product ID is returned as the grade id.
        /// </summary>
        private static long GetProdutoEmpresaGradeId(long mercadoriaID, string empresa)
        {
            var mercadoriaLoja = ControleFactory<MercadoriaLoja>.GetLocal().BuscarByWhere($"MercadoriaCodigo={mercadoriaID} and Loja = '{EscaparSql(empresa)}'");
            if (mercadoriaLoja.Count > 0) return mercadoriaLoja.FirstOrDefault().ID;

            return mercadoriaID;
        }

        /// <summary>
        /// With grade search enabled and a barcode present, it first tries barcode plus product,
        /// then falls back to the product alone. Otherwise it searches by product only. It returns
        /// the first match's ID, or 0 when nothing matches.
        /// </summary>
        public static long GetIDProduto(PedidoItem item)
        {
            try
            {
                var local = new ControleMercadoriaLoja(StringConexaoFactory.GetDefaultStringConnectionLocal());
                MercadoriaLoja variacao;

                if (MireriaConfig.Modulos_PesquisaNaGrade)
                {
                    string codigoBarras = item.CodigoBarras;
                    // The trimmed value decides whether a barcode exists, so a whitespace-only
                    // barcode is handled as no barcode.
                    codigoBarras = (!string.IsNullOrEmpty(codigoBarras)) ? codigoBarras.Trim() : codigoBarras;

                    if (string.IsNullOrEmpty(codigoBarras))
                        variacao = local.BuscarByWhere($"MercadoriaCodigo='{item.Mercadoria.ID}'").FirstOrDefault();
                    else
                    {
                        variacao = local.BuscarByWhere($"CodigoBarras='{EscaparSql(item.CodigoBarras)}' and MercadoriaCodigo='{item.MercadoriaID}'").FirstOrDefault();
                        if (variacao == null)
                            variacao = local.BuscarByWhere($"MercadoriaCodigo='{item.Mercadoria.ID}'").FirstOrDefault();
                    }
                }

                else variacao = local.BuscarByWhere($"MercadoriaCodigo='{item.Mercadoria.ID}'").FirstOrDefault();

                return variacao == null ? 0 : variacao.ID;
            }
            catch (Exception ex) { throw ex; }
        }

        /// <summary>
        /// A positive header percent gives SubTotal × percent / 100, for example 50 × 10 / 100 = 5.
        /// Otherwise the result is DescontoItem (negative values clamped to 0) + SubTotal ×
        /// DescontoPercentual + DescontoValorDiferenca.
        /// </summary>
        private static decimal CalcularDescontoItem(PedidoItem itemDataManager, decimal descontoCabecalho = 0)
        {
            if (descontoCabecalho > 0)
            {
                return (itemDataManager.SubTotal * descontoCabecalho) / 100;
            }
            return (itemDataManager.DescontoItem < 0 ? 0 : itemDataManager.DescontoItem) + (itemDataManager.SubTotal * itemDataManager.DescontoPercentual) + itemDataManager.DescontoValorDiferenca;
        }

        /// <summary>
        /// With two or more receivables, every installment is rounded to two places. The last one
        /// is then set to ValorPago minus the others, so the total matches exactly. For example,
        /// 100 split as 33.333 ×3 becomes 33.33, 33.33 and 33.34. A single receivable is left
        /// unchanged. This mutates the caller's ContasReceber objects.
        /// </summary>
        private static void ValidarValoresParcelas(ref List<ContasReceber> lista, Pagamento pagamento)
        {
            if (lista.Count() > 1)
            {
                lista.ForEach(p => p.ValorParcela = decimal.Parse(p.ValorParcela.ToString("0.00")));

                decimal valorParcelas = 0.0m;
                lista.GetRange(0, lista.Count() - 1).ForEach(p => { valorParcelas += p.ValorParcela; });
                lista.Last().ValorParcela = pagamento.ValorPago - valorParcelas;
            }
        }

        /// <summary>
        /// Returns 0 for an empty name or when no seller has exactly that Nome. Otherwise it
        /// returns the first match's user ID.
        /// </summary>
        private static long GetIdUsuarioCancelamento(string nomeUsuario)
        {
            if (string.IsNullOrEmpty(nomeUsuario)) return 0;
            var controleVendedor = new ControleVendedor(StringConexaoFactory.GetDefaultStringConnectionLocal());
            var lista = controleVendedor.BuscarByWhere($"Nome='{EscaparSql(nomeUsuario)}'");

            if (lista.Count() == 0) return 0;

            return lista[0].BriveVoUsuarioID;
        }

        /// <summary>
        /// Doubles every single quote so the value can sit inside a quoted SQL literal, for example
        /// a'b becomes a''b. Null stays null.
        /// </summary>
        private static string EscaparSql(string valor)
        {
            return valor?.Replace("'", "''");
        }

        /// <summary>
        /// A non-empty tpCred first sets the code: "c" in any case gives "03", any other value
        /// gives "04". At most one card path then runs: SitefNomeBandeira set, else TpIntegra 1
        /// with a card name, else TpIntegra 2. Any exception is swallowed, and fields already set
        /// are kept.
        /// </summary>
        private static void PopularInformacoesCartao(ref PedidoVendasPagamentoInsert modeloPagamento, Pagamento modeloBloquete, List<Cartao> listaCartoes)
        {
            try
            {
                if (!string.IsNullOrEmpty(modeloBloquete.tpCred))
                {
                    if (modeloBloquete.tpCred.ToLower() == "c")
                    {
                        modeloPagamento.api_codigo_pagamento = "03";
                    }
                    else
                    {
                        modeloPagamento.api_codigo_pagamento = "04";
                    }
                }
                if (!string.IsNullOrEmpty(modeloBloquete.SitefNomeBandeira))
                {
                    PopularInformacoesCartaoSitef(ref modeloPagamento, modeloBloquete, listaCartoes);
                    return;
                }

                if (modeloBloquete.TpIntegra == 1)
                {
                    if (!string.IsNullOrEmpty(modeloBloquete.NomeCartao))
                    {
                        PopularInformacoesCartaoPayGo(ref modeloPagamento, modeloBloquete, listaCartoes);
                        return;
                    }
                }

                if (modeloBloquete.TpIntegra == 2)
                {
                    PopularInformacoesTEFOFF(ref modeloPagamento, modeloBloquete, listaCartoes);
                    return;
                }

               
            }
            catch (Exception)
            {
            }

           
        }

        /// <summary>
        /// Matches cards by AliasCartao against the payment's brand name, ignoring case. It starts
        /// from the lowest MaximoParcelas and prefers a card allowing at most 1 installment. For
        /// multi-installment payments, the smallest card limit that is above 1 and covers the count
        /// wins.
        /// </summary>
        private static void PopularInformacoesCartaoSitef(ref PedidoVendasPagamentoInsert modeloPagamento, Pagamento modeloBloquete, List<Cartao> listaCartoes)
        {
            Cartao modeloCartao = null;

            var filtroCartoes = listaCartoes.Where(e => !string.IsNullOrEmpty(e.AliasCartao) && e.AliasCartao.ToLower() == modeloBloquete.SitefNomeBandeira.ToLower());
            if (filtroCartoes.Count() > 0)
            {
                filtroCartoes = filtroCartoes.OrderBy(e => e.MaximoParcelas).ToList();
                modeloCartao = filtroCartoes.FirstOrDefault();

                //Pegar Primeiro Para parcela = 1
                if (filtroCartoes.Where(c => c.MaximoParcelas <= 1).Count() > 0) modeloCartao = filtroCartoes.Where(c => c.MaximoParcelas <= 1).First();
                //Pegar Primeiro que tem no minimo a quantidade deparcelas do pedido
                if (filtroCartoes.Where(c => c.MaximoParcelas > 1 && c.MaximoParcelas >= modeloBloquete.NumeroParcelas && modeloBloquete.NumeroParcelas > 1).Count() > 0) modeloCartao = filtroCartoes.Where(c => c.MaximoParcelas > 1 && c.MaximoParcelas >= modeloBloquete.NumeroParcelas && modeloBloquete.NumeroParcelas > 1).OrderBy(h => h.MaximoParcelas).First();
            }

            // When no card matches, the brand is sent as "99" and cartao_id is left unset.
            if (modeloCartao != null)
            {
                modeloPagamento.tipo_bandeira_cartao = modeloCartao.brivevo_bandeira_id;
                modeloPagamento.cartao_id = modeloCartao.ID.ToString();
            }
            else
            {
                modeloPagamento.tipo_bandeira_cartao = "99";
            }
        }

        /// <summary>
        /// Uses the same selection rules as the path above, but matches Bandeira against
        /// NomeCartao.
        /// </summary>
        private static void PopularInformacoesCartaoPayGo(ref PedidoVendasPagamentoInsert modeloPagamento, Pagamento modeloBloquete, List<Cartao> listaCartoes)
        {
            Cartao modeloCartao = null;

            if (!string.IsNullOrEmpty(modeloBloquete.NomeCartao))
            {
                var filtroCartoes = listaCartoes.Where(e => !string.IsNullOrEmpty(e.Bandeira) && e.Bandeira.ToLower() == modeloBloquete.NomeCartao.ToLower());
                if (filtroCartoes.Count() > 0)
                {
                    filtroCartoes = filtroCartoes.OrderBy(e=>e.MaximoParcelas).ToList();
                    modeloCartao = filtroCartoes.FirstOrDefault();
                
                    //Pegar Primeiro Para parcela = 1
                    if (filtroCartoes.Where(c => c.MaximoParcelas <= 1).Count() > 0) modeloCartao = filtroCartoes.Where(c => c.MaximoParcelas <= 1).First();
                    //Pegar Primeiro que tem no minimo a quantidade deparcelas do pedido
                    if (filtroCartoes.Where(c => c.MaximoParcelas > 1 && c.MaximoParcelas >= modeloBloquete.NumeroParcelas && modeloBloquete.NumeroParcelas>1).Count() > 0) modeloCartao = filtroCartoes.Where(c => c.MaximoParcelas > 1 && c.MaximoParcelas >= modeloBloquete.NumeroParcelas && modeloBloquete.NumeroParcelas > 1).OrderBy(h => h.MaximoParcelas).First();
                }

                if (modeloCartao != null)
                {
                    modeloPagamento.tipo_bandeira_cartao = modeloCartao.brivevo_bandeira_id;
                    modeloPagamento.cartao_id = modeloCartao.ID.ToString();
                }
                else
                {
                    modeloPagamento.tipo_bandeira_cartao = "99";
                }
            }            
        }


        /// <summary>
        /// Takes the first card with a matching Bandeira and ignores installment limits.
        /// </summary>
        private static void PopularInformacoesTEFOFF(ref PedidoVendasPagamentoInsert modeloPagamento, Pagamento modeloBloquete, List<Cartao> listaCartoes)
        {
            Cartao modeloCartao = null;

            // Cards with no Bandeira are skipped; a null NomeCartao throws, and the exception is
            // absorbed by the caller's catch.
            if (listaCartoes.Where(e => !string.IsNullOrEmpty(e.Bandeira) && e.Bandeira.ToLower() == modeloBloquete.NomeCartao.ToLower()).Count() > 0)
                modeloCartao = listaCartoes.Where(e => !string.IsNullOrEmpty(e.Bandeira) && e.Bandeira.ToLower() == modeloBloquete.NomeCartao.ToLower()).First();

            // Set on this path even when no card matches.
            modeloPagamento.pos_habilitar = true;
            if (modeloCartao != null)
            {
                modeloPagamento.tipo_bandeira_cartao = modeloCartao.brivevo_bandeira_id;
                modeloPagamento.cartao_id = modeloCartao.ID.ToString();
            }
            else
            {
                modeloPagamento.tipo_bandeira_cartao = "99";
            }
        }

        /// <summary>
        /// tipo_outros is "OUTROS" unless the code is "99" and the description contains DUPLICATA.
        /// The remote method is searched first by exact name, skipped for the card description or a
        /// null list, then by NFC-e code. A match overwrites code, name and id; no match leaves the
        /// entry as it was.
        /// </summary>
        private static void PopularTipoFormaPagamento(ref PedidoVendasPagamentoInsert pagamento, Pagamento pagamentoMireria, List<BriveVoFormaPagamento> briveVoFormaPagamentos)
        {
            pagamento.tipo_outros = "OUTROS";
            if (pagamento.api_codigo_pagamento == "99") if (pagamentoMireria.Descricao.Contains(FORMA_PAGAMENTO_DUPLICATA_MIRERIA))
                    pagamento.tipo_outros = FORMA_PAGAMENTO_DUPLICATA_BRIVEVO;

            BriveVoFormaPagamento formaPagamento = null;

            if (pagamentoMireria.Descricao != FORMA_PAGAMENTO_CARTAO_BRIVEVO)
                if (briveVoFormaPagamentos != null)
                {
                    formaPagamento = GetPagamentoByNome(pagamentoMireria.Descricao, briveVoFormaPagamentos);
                }

            if (formaPagamento == null) formaPagamento = GetPagamentoByNFCETPag(pagamento.api_codigo_pagamento, briveVoFormaPagamentos);

            if (formaPagamento == null) return;

            pagamento.api_codigo_pagamento = formaPagamento.CodigoNFCe;
            pagamento.api_nome_pagamento = formaPagamento.Nome;
            pagamento.forma_pagamento_id = formaPagamento.ID;
        }

        /// <summary>
        /// Only entries not marked Pdv_Pos are considered, and the first one with that code wins. A
        /// null list gives null.
        /// </summary>
        private static BriveVoFormaPagamento GetPagamentoByNFCETPag(string tpag, List<BriveVoFormaPagamento> briveVoFormaPagamentos)
        {
            if (briveVoFormaPagamentos == null) return null;
            var forma = briveVoFormaPagamentos.Where(e => e.CodigoNFCe == tpag && e.Pdv_Pos == false);
            if (forma.Count() > 0) return forma.First();
            else return null;
        }

        /// <summary>
        /// Case-sensitive exact name match, where the first match wins. The caller checks the list
        /// for null first.
        /// </summary>
        private static BriveVoFormaPagamento GetPagamentoByNome(string nome, List<BriveVoFormaPagamento> briveVoFormaPagamentos)
        {
            var forma = briveVoFormaPagamentos.Where(e => e.Nome == nome);
            if (forma.Count() > 0) return forma.First();
            else return null;
        }
    }
}
