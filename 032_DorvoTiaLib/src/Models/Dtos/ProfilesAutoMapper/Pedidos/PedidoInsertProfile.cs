/*
 * Converts a local sale (Pedido) with its items and payments into the insert DTOs, using
 * AutoMapper maps plus helper lookups against the local database. The constructor's arguments are
 * captured by the mapping lambdas. When the order map runs, BeforeMap loads the salesperson into a
 * static field that three members read. The Itens member puts the header discount percentage into
 * the mapping context, and the item map reads it back for each item. Payments are built by
 * PopularPagamentos, which either expands matching receivables into installments or builds one DTO
 * per payment, then resolves each DTO's payment type against the given payment-method list.
 */
using AutoMapper;
using DorvoTia.Lib.Helpers;
using DorvoTia.Lib.Helpers.Conversions;
using DorvoTia.Lib.Helpers.Conversions.Util;
using DorvoTia.Lib.Models.Dtos.BriveVo.Pedido;
using Mireria.DataManager.Controle;
using Mireria.DataManager.Modelo;
using Mireria.DataManager.Util;
using System;
using System.Collections.Generic;
using System.Linq;

namespace DorvoTia.Lib.Models.Dtos.ProfilesAutoMapper.Pedidos
{
    public class PedidoInsertProfile : Profile
    {
        /// <summary>
        /// The receivables, payment methods, cards, compositions and company are captured by the
        /// map lambdas, so every mapping done with this profile uses the data given here.
        /// </summary>
        public PedidoInsertProfile(
            Empresa empresa,
            List<ContasReceber> contasReceber,
            List<BriveVoFormaPagamento> listaFormasPagamentoBriveVo,
            List<Cartao> listaCartoes,
            List<PedidoItemComposicao> listaComposicao)
        {
            // Plain convention map. The order's Pagamentos member does not use it, because
            // PopularPagamentos builds those DTOs by hand.
            _ = CreateMap<Pagamento, PagamentoPedidoInsertDto>();
            CreateMapPedidoToPedidoInsertDto(contasReceber, listaFormasPagamentoBriveVo, listaCartoes, empresa);
            CreateMapPedidoItemToPedidoItemInsertDto(empresa, listaComposicao);
        }

        /// <summary>
        /// Static and set in BeforeMap, so it holds the salesperson of the order currently being
        /// mapped and is shared by every instance of this profile. The commission, attendant and
        /// user members read it after BeforeMap has run. It is null when VendedorID is 0, and those
        /// members then map to null (AutoMapper's MapFrom expressions check the chain for null).
        /// </summary>
        private static Vendedor _vendedor;

        private void CreateMapPedidoToPedidoInsertDto(
            List<ContasReceber> contasReceber,
            List<BriveVoFormaPagamento> listaFormasPagamentoBriveVo,
            List<Cartao> listaCartoes,
            Empresa empresa)
        {
            // DataHora takes the calendar date of DataVenda and the hour, minute and second of
            // HoraVenda, then converts to a Unix timestamp, so milliseconds are dropped.
            // RelancarPagamento is true for a pre-sale (PreVendaNumero > 0) or when any payment
            // description contains "CARTÃO". CancelamentoDataHora is sent only for cancelled
            // orders, formatted with its UTC offset. DataHoraLancamentoApi is the local clock at
            // the moment of mapping.
            _ = CreateMap<Pedido, PedidoInsertDto>()
                .BeforeMap((src, dest) =>
                {
                    // Runs before any member is resolved, so the commission, attendant and user
                    // members all see this order's salesperson from a single query.
                    _vendedor = GetVendedor(src.VendedorID);
                })
                .ForMember(dest => dest.DataHora,
                            opt => opt.MapFrom((src, dest, member, context) =>

                        Extension.DateTimeToUnixTimestamp(new DateTime(src.DataVenda.Year, src.DataVenda.Month, src.DataVenda.Day, src.HoraVenda.Hour, src.HoraVenda.Minute, src.HoraVenda.Second))))
                .ForMember(dest => dest.NumeroDocumento, opt => opt.MapFrom(src => src.NFCe_NRO))

                .ForMember(dest => dest.Pagamentos,
                            opt => opt.MapFrom((src, dest, member, context) =>
                            {
                                // PopularPagamentos assigns a new list to dest.Pagamentos itself.
                                // Returning that same list keeps AutoMapper's assignment
                                // consistent with it.
                                PopularPagamentos(dest, src, contasReceber, listaFormasPagamentoBriveVo, listaCartoes);
                                return dest.Pagamentos;
                            }))
                .ForMember(dest => dest.ClienteCpfCnpj, opt => opt.MapFrom((src, dest, member, context) =>
                        {
                            // Starts empty so a missing customer still yields a string, never
                            // null.
                            var cnpj = string.Empty;

                            if (src.Cliente != null)
                                cnpj = src.Cliente.CNPJ;

                            // Falls back to the fiscal document when the customer CNPJ is empty or
                            // the eleven-zero placeholder. Example: CNPJ "00000000000" with
                            // NFCe_Documento "123" gives "123". If NFCe_Documento is empty, the
                            // placeholder itself is returned.
                            if (string.IsNullOrEmpty(cnpj) || cnpj.Equals("00000000000"))
                                if (!string.IsNullOrEmpty(src.NFCe_Documento))
                                    cnpj = src.NFCe_Documento;

                            return cnpj;
                        }))

                .ForMember(dest => dest.Itens,
                            opt => opt.MapFrom((src, dest, member, context) =>
                            {
                                // Must be set before the items are mapped: the item map's
                                // DescontoValorItem reads this key from the same context.
                                context.Options.Items["DescontoCabecalho"] = src.DescontoPercentual;
                                // Mapping through context.Mapper keeps the same context, so the
                                // item map can still see the key set above.
                                return context.Mapper.Map<List<PedidoItem>>(src.Itens);
                            }))
                .ForMember(dest => dest.CodigoIndicador, opt => opt.MapFrom(src => GetIndicador(src.CodigoIndicador)))
                .ForMember(dest => dest.OrigemVenda, opt => opt.MapFrom(src => src.IntegracaoDelivery))
                .ForMember(dest => dest.IntegracaoDelivery, opt => opt.MapFrom(src => src.IntegracaoDelivery == null ? null : src.IntegracaoDelivery.Replace("RESTAURANTE", "DELIVERY")))
                .ForMember(dest => dest.IntegracaoCaixaId,
                            opt => opt.MapFrom((src, dest, member, context) =>
                            {
                                // A cash-register id of 0 means none and is sent as null; any
                                // other value is sent as its decimal string.
                                return src.IntegracaoCaixaId == 0 ? null : src.IntegracaoCaixaId.ToString();
                            }))
                .ForMember(dest => dest.PercentualComissaoVenda, opt => opt.MapFrom(src => _vendedor.BriveVoPercentualComissao))
                .ForMember(dest => dest.AtendenteMesa, opt => opt.MapFrom(src => _vendedor.ID))
                .ForMember(dest => dest.BriveVoUsuarioID, opt => opt.MapFrom(src => _vendedor.BriveVoUsuarioID == 0 ? (int?)null : _vendedor.BriveVoUsuarioID))
                .ForMember(dest => dest.UsuarioCancelamentoId, opt => opt.MapFrom(src => GetIdUsuarioCancelamento(src.CancelamentoUsuario)))
                .ForMember(dest => dest.CancelamentoDataHora, opt => opt.MapFrom(src => src.cancelado ? src.CancelamentoDataHora.ToString("yyyy-MM-ddTHH:mm:sszzz") : null))
                .ForMember(dest => dest.RelancarPagamento, opt => opt.MapFrom(src => src.PreVendaNumero > 0 || (src.Pagamentos.Any(x => x.Descricao.Contains("CARTÃO")) ? true : false)))
                .ForMember(dest => dest.NumeroCaixa, opt => opt.MapFrom(src => src.NFCe_Serie))
                .ForMember(dest => dest.DataHoraLancamentoApi, opt => opt.MapFrom(src => DateTime.Now))
                ;
        }

        /// <summary>
        /// Item map. ProdutoEmpresaGradeId is the string of GetIDProduto's result, so an unmatched
        /// product becomes "0". ComissaoAtendente uses the item's own attendant (AtendenteItemID),
        /// not the order salesperson, and is 0 when there is no attendant.
        /// </summary>
        private void CreateMapPedidoItemToPedidoItemInsertDto(Empresa empresa, List<PedidoItemComposicao> listaComposicao)
        {
            _ = CreateMap<PedidoItem, ProdutoPedidoInsertDto>()
                .ForMember(dest => dest.ProdutoEmpresaGradeId, opt => opt.MapFrom(src => GetIDProduto(src).ToString()))
                .ForMember(dest => dest.ProdutoId, opt => opt.MapFrom(src => src.Mercadoria.ID.ToString()))
                .ForMember(dest => dest.PrecoCompra, opt => opt.MapFrom(src => src.Mercadoria.PrecoCompra))
                .ForMember(dest => dest.Preco, opt => opt.MapFrom(src => src.PrecoBruto))
                .ForMember(dest => dest.DescontoValorItem, opt => opt.MapFrom((src, dest, member, context) =>
                                    {
                                        // The indexer needs the "DescontoCabecalho" key to be
                                        // present, which holds when this map runs from the order's
                                        // Itens member. If the value is null or does not parse,
                                        // the header discount stays 0 and the item's own discounts
                                        // are used.
                                        Decimal.TryParse(context.Options.Items["DescontoCabecalho"]?.ToString(), out var descontoCabecalho);
                                        return CalcularDescontoItem(src, descontoCabecalho);
                                    }))
                .ForMember(dest => dest.AcrescimoValorItem, opt => opt.MapFrom((src, dest, member, context) =>
                    {
                        // Formatting with "0.00" cuts the value to two decimal places. The
                        // truncation afterwards keeps it at two places. Example: 2.5 becomes
                        // "2.50", then 2.50.
                        var valorConvertido = Decimal.Parse(src.ValorOutros.ToString("0.00"));
                        return (Math.Truncate(100 * valorConvertido) / 100);
                    }))
                .ForMember(dest => dest.TipoPromocao, opt => opt.MapFrom(src => GetTipoPromocao(src.TipoPromocao)))
                .ForMember(dest => dest.TemPromocao, opt => opt.MapFrom(src => GetTemPromocao(src)))
                .ForMember(dest => dest.Composicoes, opt => opt.MapFrom((src, dest, member, context) =>
                            {
                                // Compositions belong to an item when ChaveIDItem equals the
                                // item's ChaveSMobileItem. With no list or no match, whatever
                                // dest.Composicoes already holds is returned.
                                if (listaComposicao != null && listaComposicao.Count > 0)
                                {
                                    var temp = listaComposicao.Where(e => e.ChaveIDItem == src.ChaveSMobileItem);
                                    if (temp.Any())
                                        dest.Composicoes = PopularComposicao(temp, empresa);
                                }

                                return dest.Composicoes;
                            }))
                .ForMember(dest => dest.ComissaoAtendente, opt => opt.MapFrom((src, dest) => (GetVendedor(src.AtendenteItemID))?.BriveVoPercentualComissao ?? 0));
        }

        /// <summary>
        /// Builds one DTO per composition in input order, casting quantity to float.
        /// </summary>
        private List<ComposicaoProdutoPedidoInsertDto> PopularComposicao(IEnumerable<PedidoItemComposicao> composicoes, Empresa empresa)
        {
            var dtos = new List<ComposicaoProdutoPedidoInsertDto>();

            foreach (var composicao in composicoes)
            {
                var dto = new ComposicaoProdutoPedidoInsertDto();
                dto.ProdutoId = composicao.MercadoriaComposicaoID.ToString();
                // The grade id is looked up per composition by product code and company name.
                dto.produto_empresa_grade_id = GetProdutoEmpresaGradeId(composicao.MercadoriaComposicaoID, empresa.Nome);
                dto.Quantidade = (float)composicao.Quantidade;
                dtos.Add(dto);
            }

            return dtos;
        }

        private string GetProdutoEmpresaGradeId(long mercadoriaID, string empresa)
        {
            // Quotes in the company name are doubled for the SQL literal. A null name interpolates
            // as empty, giving Loja = ''.
            var mercadoriaLoja = ControleFactory<MercadoriaLoja>.GetLocal().BuscarByWhere($"MercadoriaCodigo={mercadoriaID} and Loja = '{empresa?.Replace("'", "''")}'");

            // Returns the first matching store-product ID. With no match, it falls back to the
            // product code itself.
            if (mercadoriaLoja.Count > 0)
                return mercadoriaLoja.FirstOrDefault()?.ID.ToString();
            else
                return mercadoriaID.ToString();
        }

        /// <summary>
        /// Indicator code 0 means none and maps to null.
        /// </summary>
        private static int? GetIndicador(int codigoIndicador)
        {
            return codigoIndicador == 0
                ? (int?)null
                : codigoIndicador;
        }

        /// <summary>
        /// For "VALIDADE" the item's own TemPromocao flag decides. Any other type counts as a
        /// promotion only when DescontoPromocaoValor is positive.
        /// </summary>
        private bool GetTemPromocao(PedidoItem item)
        {
            if (item.TipoPromocao == "VALIDADE")
                return item.TemPromocao ? true : false;

            if (item.DescontoPromocaoValor > 0)
                return true;

            return false;
        }

        /// <summary>
        /// Translates local promotion labels to the codes sent in the DTO. Null, empty or unknown
        /// labels all become an empty string.
        /// </summary>
        private string GetTipoPromocao(string tipoPromocao)
        {
            if (string.IsNullOrEmpty(tipoPromocao))
                return string.Empty;

            if (tipoPromocao == "LEVE MAIS PAGUE MENOS")
                return "MAISPORMENOS";

            if (tipoPromocao == "VALIDADE")
                return "PERCENTUAL";

            if (tipoPromocao == "A PARTIR DE")
                return "APARTIRDE";

            if (tipoPromocao == "MULTIPLOS DE")
                return "MULTIPLOSDE";

            return string.Empty;
        }

        /// <summary>
        /// Replaces any existing list on destino and appends DTOs in order of each description's
        /// first appearance.
        /// </summary>
        private static void PopularPagamentos(PedidoInsertDto destino, Pedido origem, List<ContasReceber> listaContasReceber, List<BriveVoFormaPagamento> listaFormasPagamentoBriveVo, List<Cartao> listaCartoes)
        {
            destino.Pagamentos = new List<PagamentoPedidoInsertDto>();

            // Takes one representative per description. The inner loop then revisits every payment
            // that shares that description.
            foreach (var formaPagamento in origem.Pagamentos.GroupBy(pag => pag.Descricao).Select(grp => grp.First()))
            {
                // total is the number of payments sharing this description. It becomes the
                // denominator of NumeroParcela, e.g. two "DINHEIRO" payments give "…/02".
                var contProdudaFomaPagamento = origem.Pagamentos.Where(e => e.Descricao == formaPagamento.Descricao).ToList();

                var total = contProdudaFomaPagamento.Count();

                foreach (var pagamentoDataManager in contProdudaFomaPagamento)
                {
                    // When receivables reference this payment via ChavePagamentoID, those
                    // installments replace the single DTO built below.
                    if (listaContasReceber != null)
                    {
                        var listaFiltrada = listaContasReceber.Where(e => e.ChavePagamentoID == pagamentoDataManager.ChaveSMobile).ToList();

                        if (listaFiltrada.Count() > 0)
                        {
                            PopularPagamentosFromContasReceber(ref listaFiltrada, pagamentoDataManager, ref destino, listaCartoes, listaFormasPagamentoBriveVo);
                            continue;
                        }
                    }

                    var pagamento = new PagamentoPedidoInsertDto();

                    // Loads the FormaPagamento once and stores it on the source payment, so later
                    // uses of Tag, including TagTipada below, find it set.
                    if (pagamentoDataManager.Tag == null)
                        pagamentoDataManager.Tag = GetTagPagamento(pagamentoDataManager.Descricao);

                    pagamento.ApiCodigoPagamento = ((FormaPagamento)pagamentoDataManager.Tag).NFCe_tPag;
                    pagamento.ValorParcela = (float)pagamentoDataManager.ValorPago;
                    pagamento.ValorRecebido = (float)pagamentoDataManager.ValorPago;
                    pagamento.ValorPagamento = (float)pagamentoDataManager.ValorPago;
                    pagamento.ApiNomePagamento = pagamentoDataManager.Descricao;
                    pagamento.TpIntegra = pagamentoDataManager.TpIntegra.ToString();
                    pagamento.recibo_nsu = pagamentoDataManager.NumeroDocumento;
                    pagamento.recibo_cv = pagamentoDataManager.NumeroDocumento;
                    pagamento.cnpj_credenciadora_cartao = pagamentoDataManager.CNPJRedeAutorizadoraCartao;
                    pagamento.TipoBandeiraCartao = pagamentoDataManager.NomeCartao;
                    pagamento.codigo_autorizacao_cartao = pagamentoDataManager.NumeroDocumento;
                    pagamento.ReciboValor = (float)pagamentoDataManager.ValorPago;
                    pagamento.ReciboValorParcela = (float)pagamentoDataManager.ValorPago;
                    pagamento.primeiro_vencimento = pagamentoDataManager.Vencimento.ToDateSafeUSFormat();
                    pagamento.vencimento = pagamentoDataManager.Vencimento.ToDateSafeUSFormat();
                    pagamento.nome_credenciadora_cartao = pagamentoDataManager.Rede;
                    pagamento.cnpj_instituicao_financeira = pagamentoDataManager.cnpj_instituicao_financeira;
                    pagamento.codigo_autorizacao = pagamentoDataManager.codigo_autorizacao;
                    // A default due date means none was recorded, so the sale date is used for
                    // both due-date fields.
                    if ((pagamentoDataManager.Vencimento) == default)
                    {
                        pagamento.primeiro_vencimento = origem.DataVenda.ToDateSafeUSFormat();
                        pagamento.vencimento = origem.DataVenda.ToDateSafeUSFormat();
                    }
                    // Takes the largest installment count among all of the order's payments, not
                    // just this one.
                    pagamento.ReciboParcelas = origem.Pagamentos.Max(e => e.NumeroParcelas);
                    pagamento.CalcularVencimento = true;
                    // The DTO is passed by ref so card details from listaCartoes are added to the
                    // fields already set.
                    PaymentsConversion.PolularInformacoesCartao(ref pagamento, pagamentoDataManager, listaCartoes);

                    pagamento.Parcelas = pagamentoDataManager.NumeroParcelas;

                    // A cancelled order is sent as a single installment with no due-date
                    // calculation.
                    if (origem.cancelado)
                    {
                        pagamento.CalcularVencimento = false;
                        pagamento.Parcelas = 1;
                    }

                    pagamento.recibo_nome_emissor = pagamentoDataManager.SitefNomeBandeira;
                    // Example: NumeroParcelas 3 with total 2 gives "03/02" when the payment method
                    // generates receivables; otherwise it is always "01/01".
                    pagamento.NumeroParcela = pagamentoDataManager.TagTipada.PDV_GerarReceber
                        ? $"{pagamentoDataManager.NumeroParcelas.ToString("00")}/{total.ToString("00")}"
                        : "01/01";

                    // Runs after ApiCodigoPagamento and ApiNomePagamento are set, because the
                    // lookup reads the code and may overwrite both.
                    PopularTipoFormaPagamento(ref pagamento, pagamentoDataManager, listaFormasPagamentoBriveVo);

                    pagamento.mfe_bandeira_cartao = pagamentoDataManager.MFeBandeiraCartao;
                    pagamento.mfe_codigo_autorizacao_adquirente = pagamentoDataManager.MFeCodigoAutorizacaoAdquirente;
                    pagamento.mfe_instituicao_financeira = pagamentoDataManager.MFeInstituicaoFinanceira;
                    pagamento.mfe_codigo_nsu_adquirente = pagamentoDataManager.MFeCodigoNSUAdquirente;
                    pagamento.mfe_codigo_nsu_sefaz = pagamentoDataManager.MFeCodigoNSUSefaz;
                    pagamento.mfe_id_fechamento = pagamentoDataManager.MFeIDFechamento;
                    pagamento.MfeAutorizacaoOnline = pagamentoDataManager.MFeAutorizacaoOnline;
                    // POS id 0 is sent as null.
                    pagamento.mfe_pos_id = pagamentoDataManager.MFePOSID == 0 ? null : pagamentoDataManager.MFePOSID.ToString();
                    destino.Pagamentos.Add(pagamento);
                }
            }
        }

        /// <summary>
        /// Id 0 returns null without querying, which is how orders or items without a salesperson
        /// reach the null paths above.
        /// </summary>
        private static Vendedor GetVendedor(int id)
        {
            if (id != 0)
                return ControleFactory<Vendedor>.GetLocal().BuscarById(id);
            else
                return null;
        }

        /// <summary>
        /// Finds a salesperson by exact name, with quotes doubled, and uses the first row. Returns
        /// null when the name is empty, nothing matches, or that row has no BriveVoUsuarioID.
        /// </summary>
        private static long? GetIdUsuarioCancelamento(string nomeUsuario)
        {
            long? retorno = null;

            if (!string.IsNullOrEmpty(nomeUsuario))
            {
                var lista = ControleFactory<Vendedor>.GetLocal().BuscarByWhere($"Nome='{nomeUsuario.Replace("'", "''")}'");
                if (lista.Count() > 0 && lista[0].BriveVoUsuarioID != 0)
                    retorno = lista[0].BriveVoUsuarioID;
            }

            return retorno;
        }

        /// <summary>
        /// Returns the store-product (MercadoriaLoja) ID for an item, or 0 when none is found. It
        /// opens its own controller on the default local connection.
        /// </summary>
        public static long GetIDProduto(PedidoItem item)
        {
            try
            {
                var controleML = new ControleMercadoriaLoja(StringConexaoFactory.GetDefaultStringConnectionLocal());
                MercadoriaLoja mercadoriaLoja = null;

                // With grid search enabled, a non-blank barcode is tried together with the product
                // code first, then the product code alone. Otherwise only the product code is
                // used.
                if (Mireria.Configuracao.MireriaConfig.Modulos_PesquisaNaGrade == true)
                {
                    var codBarra = item.CodigoBarras;
                    codBarra = !string.IsNullOrEmpty(codBarra) ? codBarra.Trim() : codBarra;
                    if (string.IsNullOrEmpty(codBarra))
                    {
                        mercadoriaLoja = controleML.BuscarByWhere($"MercadoriaCodigo='{item.Mercadoria.ID}'").FirstOrDefault();
                    }
                    else
                    {
                        mercadoriaLoja = controleML.BuscarByWhere($"CodigoBarras='{item.CodigoBarras.Replace("'", "''")}' and MercadoriaCodigo='{item.MercadoriaID}'").FirstOrDefault();
                        if (mercadoriaLoja == null)
                        {
                            mercadoriaLoja = controleML.BuscarByWhere($"MercadoriaCodigo='{item.Mercadoria.ID}'").FirstOrDefault();
                        }
                    }
                }
                else
                {
                    mercadoriaLoja = controleML.BuscarByWhere($"MercadoriaCodigo='{item.Mercadoria.ID}'").FirstOrDefault();
                }

                // 0 signals that no store-product row exists for the item.
                return mercadoriaLoja == null ? 0 : mercadoriaLoja.ID;
            }
            catch (Exception e)
            {
                throw e;
            }
        }

        /// <summary>
        /// With a header percentage, only that applies: SubTotal 50 and 10 give 5. Otherwise the
        /// item discount (negatives become 0) is added to SubTotal times DescontoPercentual, used
        /// as a fraction, plus DescontoValorDiferenca. For example, 2 + 40 × 0.05 + 0.5 gives 4.5.
        /// </summary>
        private static decimal CalcularDescontoItem(PedidoItem itemDataManager, decimal descontoCabecalho = 0)
        {
            decimal vRetorno;

            if (descontoCabecalho > 0)
            {
                vRetorno = itemDataManager.SubTotal * descontoCabecalho / 100;
            }
            else
            {
                vRetorno = (itemDataManager.DescontoItem < 0 ? 0 : itemDataManager.DescontoItem) +
                            (itemDataManager.SubTotal * (itemDataManager.DescontoPercentual)) +
                            itemDataManager.DescontoValorDiferenca;
            }

            return vRetorno;
        }

        /// <summary>
        /// Uses First(), so a description with no matching FormaPagamento row throws.
        /// </summary>
        private static object GetTagPagamento(string descricao)
        {
            return ControleFactory<FormaPagamento>.GetLocal().BuscarByField("Descricao", descricao).First();
        }

        /// <summary>
        /// Each receivable becomes one payment DTO numbered by position over the count, e.g. "2" of
        /// "3". Types are then resolved, and the DTOs are appended to the order's list.
        /// </summary>
        private static void PopularPagamentosFromContasReceber(ref List<ContasReceber> listaFiltrada, Pagamento pagamentoDataManager, ref PedidoInsertDto modeloBriveVo, List<Cartao> listaCartoes, List<BriveVoFormaPagamento> listaFormasPagamentoBriveVo)
        {
            // Installment values are adjusted in place first, so the DTOs carry amounts that add
            // up to the paid value.
            ValidarValoresParcelas(ref listaFiltrada, pagamentoDataManager);

            var listaPagamentos = new List<PagamentoPedidoInsertDto>();

            int cont = 0;

            foreach (var parcela in listaFiltrada)
            {
                cont++;
                listaPagamentos.Add(PaymentsConversion.ConvertContasReceberToPagamentoPedidoInsertDto(pagamentoDataManager, parcela, cont.ToString(), listaFiltrada.Count().ToString(), listaCartoes));
            }

            listaPagamentos.ForEach(pag => PopularTipoFormaPagamento(ref pag, pagamentoDataManager, listaFormasPagamentoBriveVo));

            modeloBriveVo.Pagamentos.AddRange(listaPagamentos);
        }

        private static void ValidarValoresParcelas(ref List<ContasReceber> lista, Pagamento pagamento)
        {
            // A single installment, or none, is left unchanged.
            if (lista.Count() <= 1)
                return;

            // Each installment is cut to two decimal places before summing.
            lista.ForEach(p => p.ValorParcela = Decimal.Parse(p.ValorParcela.ToString("0.00")));

            Decimal valorParcelas = 0;
            lista.GetRange(0, lista.Count() - 1).ForEach(p => valorParcelas = valorParcelas + p.ValorParcela);

            // The last installment absorbs the remainder. Example: ValorPago 100 with three
            // installments of 33.333 gives 33.33, 33.33 and 100 − 66.66 = 33.34.
            lista.Last().ValorParcela = pagamento.ValorPago - valorParcelas;
        }

        /// <summary>
        /// The payment type is matched by name first, except for "CARTÃO", and then by NFCe tPag
        /// code among entries with Pdv_Pos false. When neither matches, the NFCe code and name
        /// already set are kept. The fallback lookup runs only when the list is not null.
        /// </summary>
        private static void PopularTipoFormaPagamento(ref PagamentoPedidoInsertDto pagamento, Pagamento pagamentoMireria, List<BriveVoFormaPagamento> briveVoFormaPagamentos)
        {
            // Defaults to "OUTROS". Only code "99" with "DUPLICATA" in the description becomes
            // "DUPLICATA".
            pagamento.TipoOutros = "OUTROS";

            if (pagamento.ApiCodigoPagamento == "99"
                && pagamentoMireria.Descricao.Contains("DUPLICATA"))
                pagamento.TipoOutros = "DUPLICATA";

            BriveVoFormaPagamento formaPagamento = null;

            if (pagamentoMireria.Descricao != "CARTÃO" && briveVoFormaPagamentos != null)
                formaPagamento = GetPagamentoByNome(pagamentoMireria.Descricao, briveVoFormaPagamentos);

            if (formaPagamento == null && briveVoFormaPagamentos != null)
                formaPagamento = GetPagamentoByNFCETPag(pagamento.ApiCodigoPagamento, briveVoFormaPagamentos);

            if (formaPagamento == null)
                return;

            // On a match, the code and name are overwritten and FormaPagamentoId is assigned.
            pagamento.ApiCodigoPagamento = formaPagamento.CodigoNFCe;
            pagamento.ApiNomePagamento = formaPagamento.Nome;
            pagamento.FormaPagamentoId = formaPagamento.ID;
        }

        /// <summary>
        /// Returns the first entry in list order whose NFCe code matches and which is not flagged
        /// Pdv_Pos.
        /// </summary>
        private static BriveVoFormaPagamento GetPagamentoByNFCETPag(string tpag, List<BriveVoFormaPagamento> briveVoFormaPagamentos)
        {
            var formasPagamento = briveVoFormaPagamentos.Where(e => e.CodigoNFCe == tpag && e.Pdv_Pos == false);

            if (formasPagamento.Count() > 0)
                return formasPagamento.First();
            else
                return null;
        }

        /// <summary>
        /// Exact, case-sensitive name match; the first entry in list order wins.
        /// </summary>
        private static BriveVoFormaPagamento GetPagamentoByNome(string nome, List<BriveVoFormaPagamento> briveVoFormaPagamentos)
        {
            var formasPagamento = briveVoFormaPagamentos.Where(e => e.Nome == nome);

            if (formasPagamento.Count() > 0)
                return formasPagamento.First();
            else
                return null;
        }
    }
}
