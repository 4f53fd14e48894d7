/*
 * Converts a complete-sale payload (order, customer, items, payments, seller) into the local
 * Pedido, Cliente, PedidoItem, Pagamento and Vendedor entities through AutoMapper. The Pedido map
 * drives the process: its Itens and Pagamentos resolvers first store per-sale values in
 * context.Options.Items and then map the nested lists. The item and payment maps read those keys,
 * so they expect to run inside a Pedido mapping or to have the caller supply them. After all
 * members are mapped, an AfterMap adds up item discounts and surcharges, numbers items and
 * payments from 1, and swaps each item's stub Mercadoria for the local database record.
 */
using AutoMapper;
using DorvoTia.Lib.Helpers.Conversions.Util;
using DorvoTia.Lib.Models.Dtos.BriveVo.Pedido;
using DorvoTia.Lib.Utils;
using Mireria.DataManager.Modelo;
using Mireria.DataManager.Util;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Threading.Tasks;

namespace DorvoTia.Lib.Models.Dtos.ProfilesAutoMapper.Pedidos
{
    public class PedidoVendaCompletaProfile : Profile
    {
        public PedidoVendaCompletaProfile()
        {
            PedidoDtoToPedido();

            ClienteDtoToCliente();

            ProdutoDtoToPedidoItem();

            PagamentoDtoToPagamento();

            // Both DTO types map to Vendedor only by matching member names, with no custom rules.
            CreateMap<VendedorVendaCompletaDto, Vendedor>();
            CreateMap<FuncionarioVendaCompletaDto, Vendedor>();

        }
        private void PagamentoDtoToPagamento()
        {
            // Numeric strings fall back to 0 when they cannot be parsed. Prazo is TimeSpan.Days,
            // which truncates. For a due date at midnight 30 days after a sale made at 14:00, the
            // difference is 29 days 10 hours, so Prazo is 29. Both Items keys are read with the
            // dictionary indexer, so they must already be present.
            CreateMap<PagamentoVendaCompletaDto, Pagamento>()
                .ForMember(dest => dest.ValorPago, opt => opt.MapFrom(src => src.ValorParcela.ToDecimalSafe(0.00M)))
                .ForMember(dest => dest.Prazo, opt => opt.MapFrom((src, dest, member, context) => src.Vencimento.ToDateTimeSafe().Subtract((DateTime)context.Options.Items["DataVenda"]).Days))
                .ForMember(dest => dest.PedidoID, opt => opt.MapFrom((src, dest, member, context) => (int)context.Options.Items["PedidoID"]));
        }

        private void ClienteDtoToCliente()
        {
            // TipoPessoa keeps only its first character, so it expects a non-empty value.
            // RazaoSocial uses NomeFantasia only when the whole TipoPessoa equals "f" in any case.
            // "F" gets NomeFantasia, while "Fisica" is stored as "F" but keeps RazaoSocial.
            CreateMap<ClienteVendaCompletaDto, Cliente>()
                .ForMember(dest => dest.TipoPessoa, opt => opt.MapFrom(src => src.TipoPessoa.Substring(0, 1)))
                .ForMember(dest => dest.RazaoSocial, opt => opt.MapFrom(src => src.TipoPessoa.Equals("f", StringComparison.OrdinalIgnoreCase) ? src.NomeFantasia : src.RazaoSocial));
        }

        /// <summary>
        /// TipoPromocao codes are translated: MAISPORMENOS to "LEVE MAIS PAGUE MENOS", PERCENTUAL
        /// to "VALIDADE", APARTIRDE to "A PARTIR DE", and MULTIPLOSDE to "MULTIPLOS DE". Any other
        /// code, or an empty one, gives an empty string.
        /// </summary>
        private void ProdutoDtoToPedidoItem()
        {

            // Preco is the lower of ValorInicial and ValorLiquidoUnitario; for example, 10.00 and
            // 8.50 give 8.50. DescontoPercentual is divided by 100 (15 becomes 0.15), but
            // AcrescimoPercentual is not. ChaveSMobileItem is a new GUID on every mapping, so
            // mapping the same DTO twice gives different keys. Mercadoria is only a stub built
            // from the product id and grade data; the Pedido AfterMap replaces it when the product
            // exists locally.
            CreateMap<ProdutoVendaCompletaDto, PedidoItem>()
                .ForMember(dest => dest.Preco, opt => opt.MapFrom<decimal>(src => src.ValorInicial.ToDecimalSafe(0.00M) >= src.ValorLiquidoUnitario.ToDecimalSafe(0.00M) ? src.ValorLiquidoUnitario.ToDecimalSafe(0.00M) : src.ValorInicial.ToDecimalSafe(0.00M)))
                .ForMember(dest => dest.PrecoBruto, opt => opt.MapFrom<decimal>(src => src.Preco.ToDecimalSafe(0.00M)))
                .ForMember(dest => dest.DescontoPercentual, opt => opt.MapFrom<decimal>(src => src.DescontoPercentual.ToDecimalSafe(0.00M) / 100))
                .ForMember(dest => dest.AcrescimoPercentual, opt => opt.MapFrom<decimal>(src => src.PercentualAcrescimo.ToDecimalSafe(0.00M)))
                .ForMember(dest => dest.Quantidade, opt => opt.MapFrom<decimal>(src => src.Quantidade.ToDecimalSafe(0.00M)))
                .ForMember(dest => dest.QuantidadeDevolvida, opt => opt.MapFrom<decimal>(src => src.QuantidadeTroca.ToDecimalSafe(0.00M)))
                .ForMember(dest => dest.ChaveSMobileItem, opt => opt.MapFrom<string>(src => Guid.NewGuid().ToString()))
                .ForMember(dest => dest.DescontoPromocaoValor, opt => opt.MapFrom<decimal>(src => src.ValorDescontoPromocao.ToDecimalSafe(0.00M)))
                .ForMember(dest => dest.MercadoriaID, opt => opt.MapFrom(src => src.ProdutoId))
                .ForMember(dest => dest.Mercadoria, opt => opt.MapFrom<Mercadoria>(src => new Mercadoria()
                {
                    ID = src.ProdutoId,
                    Descricao = src.NomeGrade, //nome do produto
                    BriveVo_id = (long)src.ProdutoId,
                    Codigo = src.ProdutoId.ToString(),
                    CodigoBarra = src.CodigoBarrasGrade
                }))
                .ForMember(dest => dest.TipoPromocao, opt => opt.MapFrom((src, dest, member, context) => !string.IsNullOrEmpty(src.TipoPromocao) ? (!string.IsNullOrEmpty(src.TipoPromocao) ? src.TipoPromocao == "MAISPORMENOS" ? "LEVE MAIS PAGUE MENOS" : src.TipoPromocao == "PERCENTUAL" ? "VALIDADE" : src.TipoPromocao == "APARTIRDE" ? "A PARTIR DE" : src.TipoPromocao == "MULTIPLOSDE" ? "MULTIPLOS DE" : string.Empty : string.Empty) : string.Empty))
                .ForMember(dest => dest.NFCe_infAdprod, opt => opt.MapFrom((ProdutoVendaCompletaDto src, PedidoItem dest, string member, ResolutionContext context) =>
                {
                    //Se for delivery ou origem de venda > informacao adicional nao pode sair.
                    string origemVenda = context.Options.Items["OrigemVenda"]?.ToString()?.ToLower() ?? string.Empty;

                    // Matching is by substring on the lower-cased origin, so "iFood Delivery"
                    // matches. For these origins the destination's current value is returned
                    // unchanged.
                    if (new string[] { "delivery", "aiqfome", "quaderix", "nortenex", "pedeai", "ifood" }.Any(origem => origemVenda.Contains(origem)))
                        return dest.NFCe_infAdprod;

                    // If the Items value is null the chain yields null and the number becomes 0.
                    int numeroChama = context.Options.Items["NumeroChamada"]?.ToString().ToIntSafe() ?? 0;
                    int numeroMesa = context.Options.Items["Mesa"]?.ToString().ToIntSafe() ?? 0;

                    // The attendant note is added only for call-number or table sales. For
                    // example, Mesa "12" with an attendant name gives "Atendente: name".
                    if (numeroChama > 0 || numeroMesa > 0)
                    {
                        // This reads the destination object, so the result depends on
                        // AtendenteItemNome already being filled when this resolver runs.
                        if (!string.IsNullOrEmpty(dest.AtendenteItemNome))
                            return $"Atendente: {dest.AtendenteItemNome}";
                    }

                    return dest.NFCe_infAdprod;

                }))
                ;
        }
        private void PedidoDtoToPedido()
        {
            // DataVenda goes through "dd-MM-yyyy" and back to drop the time of day, while
            // HoraVenda keeps the full timestamp. Both prefer ApiDataHoraVenda over CreatedAt.
            // Without an invoice, NFCe_NRO falls back to NumeroDocumento and NFCe_Serie to
            // NumeroCaixa. Lacrar and online are always true. CancelamentoUsuario is looked up
            // only when cancelado is set.
            CreateMap<PedidoVendaCompletaBriveVoDto, Pedido>()
                .AfterMap((PedidoVendaCompletaBriveVoDto src, Pedido dest) =>
                    {
                        // AfterMap runs after member mapping, so dest.Itens and dest.Pagamentos
                        // already hold the mapped lists. A null or empty src.Itens skips the
                        // totals and the item renumbering.
                        if (src.Itens != null && src.Itens.Count > 0)
                        {
                            // The order-level percentage comes from the first item only and is
                            // kept as parsed, without the division by 100 that the item map
                            // applies.
                            dest.DescontoPercentual = src.Itens.First().DescontoPercentual.ToDecimalSafe(0);

                            src.Itens.ForEach(x =>
                            {
                                // Item amounts are added to the current dest values. For example,
                                // item discounts of 1.50 and 2.00 add 3.50.
                                dest.DescontoValor += x.DescontoValorItem.ToDecimalSafe(0);

                                // Surcharges are added up only when SAT is not enabled.
                                if (!Mireria.Configuracao.MireriaConfig.SAT_Ativado)
                                    dest.Acrescimo += x.AcrescimoValorItem.ToDecimalSafe(0);
                            });

                            ///forçar numeracao correta na inserção do item quando o numero do pedido vier duplicado
                            ///este erro ocorre quando o hub dispara duas ou mais requisicoes ao mesmo tempo.
                            Parallel.ForEach(dest.Itens
                                .Select((item, index) => new { item, index })
                                .ToList(), x =>
                                {
                                    // Index pairs are built before the parallel loop, so IDs run
                                    // from 1 to n in list order whatever the thread scheduling.
                                    x.item.ID = x.index + 1;

                                    //partimos do principio que a Alrarel envia somente produtos cadastrados no Mireria
                                    //Restauramos o Codigo de Barras
                                    var produtoDb = ControleFactory<Mercadoria>.GetLocal().BuscarById(x.item.MercadoriaID);
                                    // When the product is not found locally, the stub stays, and
                                    // the item's CodigoBarras and DescricaoItem are not set here.
                                    if (produtoDb != null)
                                    {
                                        var id = x.item.Mercadoria.ID;
                                        var nome = x.item.Mercadoria.Descricao;
                                        var idAlrarel = x.item.Mercadoria.BriveVo_id;
                                        var cod = x.item.Mercadoria.Codigo;
                                        var cb = x.item.Mercadoria.CodigoBarra;

                                        // The loaded record takes the stub's place, and the five
                                        // saved stub values are then written back onto it.
                                        // Identity, description and barcodes therefore come from
                                        // the sale, and every other field comes from the database.
                                        x.item.Mercadoria = produtoDb;

                                        x.item.Mercadoria.ID = id;
                                        x.item.Mercadoria.Descricao = nome;
                                        x.item.Mercadoria.BriveVo_id = idAlrarel;
                                        x.item.Mercadoria.Codigo = cod;
                                        x.item.Mercadoria.CodigoBarra = cb;

                                        // The item-level barcode and description also follow the
                                        // sale values.
                                        x.item.CodigoBarras = cb;
                                        x.item.DescricaoItem = nome;
                                        
                                    }

                                });

                        }

                        #region Calculo Pagamentos

                        // Position sets both ID and NumeroParcelas, so the third payment gets 3
                        // for each.
                        if(dest.Pagamentos != null && dest.Pagamentos.Count > 0)
                            Parallel.ForEach(dest.Pagamentos.Select((pagto, index) => new { pagto, index }).ToList(), x => { x.pagto.ID = x.index + 1; x.pagto.NumeroParcelas = x.index + 1; });

                        #endregion
                    })
                .ForMember(dest => dest.Cliente, opt => opt.MapFrom(src => src.Cliente))
                .ForMember(dest => dest.DataVenda, opt => opt.MapFrom((PedidoVendaCompletaBriveVoDto src, Pedido dest, DateTime member, ResolutionContext context) =>  (string.IsNullOrEmpty(src.ApiDataHoraVenda) ? src.CreatedAt : src.ApiDataHoraVenda).ToDateTimeSafe().ToString("dd-MM-yyyy").ToDateTimeSafe()))
                .ForMember(dest => dest.HoraVenda, opt => opt.MapFrom((PedidoVendaCompletaBriveVoDto src, Pedido dest, DateTime member, ResolutionContext context) => 
                    String.IsNullOrEmpty(src.ApiDataHoraVenda) ? src.CreatedAt.ToDateTimeSafe() : src.ApiDataHoraVenda.ToDateTimeSafe()
                 ))

                .ForMember(dest => dest.VendedorID, opt => opt.MapFrom(src => src.Vendedor.VendedorID))
                .ForMember(dest => dest.ClienteID, opt => opt.MapFrom(src => src.Cliente.ID))
                .ForMember(dest => dest.BriveVoLancamentoUsuarioID, opt => opt.MapFrom(src => src.UsuarioCaixaCod))
                .ForMember(dest => dest.NumeroCupomFiscal, opt => opt.MapFrom(src => src.NotaFiscalEletronica.NumeroCupomFiscal))
                .ForMember(dest => dest.NFCe_NRO, opt => opt.MapFrom(src => src.NotaFiscalEletronica == null ? src.NumeroDocumento : src.NotaFiscalEletronica.NumeroCupomFiscal))
                .ForMember(dest => dest.NFCe_Chave, opt => opt.MapFrom(src => src.NotaFiscalEletronica.NFCe_Chave))
                .ForMember(dest => dest.NFCe_Serie, opt => opt.MapFrom(src => src.NotaFiscalEletronica != null && !string.IsNullOrEmpty(src.NotaFiscalEletronica.NFCe_Serie) ? src.NotaFiscalEletronica.NFCe_Serie : src.NumeroCaixa))
                .ForMember(dest => dest.NFCe_Protocolo, opt => opt.MapFrom(src => src.NotaFiscalEletronica.NFCe_ProtocoloInterno))
                .ForMember(dest => dest.NFCe_DigestValue, opt => opt.MapFrom(src => src.NotaFiscalEletronica.NFCe_DigestValue))
                .ForMember(dest => dest.NFCe_Recibo, opt => opt.MapFrom(src => src.NotaFiscalEletronica.NFCe_Recibo))
                .ForMember(dest => dest.NFCe_TipoEmissao, opt => opt.MapFrom(src => src.NotaFiscalEletronica.NFCe_TipoEmissao))
                .ForMember(dest => dest.NFCe_tpAmb, opt => opt.MapFrom(src => src.NotaFiscalEletronica.NFCe_tpAmb))
                .ForMember(dest => dest.NFCe_MsgErro, opt => opt.MapFrom(src => src.NotaFiscalEletronica.NFCe_MsgErro))
                .ForMember(dest => dest.NFCe_cStat, opt => opt.MapFrom(src => src.NotaFiscalEletronica.NFCe_cStat))
                .ForMember(dest => dest.NFCe_XML, opt => opt.MapFrom(src => src.NotaFiscalEletronica.NFCe_XML))
                .ForMember(dest => dest.NFCe_Xml_Cancelamento, opt => opt.MapFrom(src => src.NotaFiscalEletronica.NFCe_Xml_Cancelamento))
                .ForMember(dest => dest.NFCe_Data, opt => opt.MapFrom((PedidoVendaCompletaBriveVoDto src, Pedido dest, string member, ResolutionContext context) =>
                {
                    // An authorized invoice returns its authorization time in round-trip "o"
                    // format.
                    if (src.NotaFiscalEletronica != null && src.NotaFiscalEletronica.DataHoraAutorizacao != null)
                        return src.NotaFiscalEletronica.DataHoraAutorizacao.Value.ToString("o");
                    
                        // dest.NFCe_TipoEmissao must already be mapped when this runs. A
                        // contingency emission (type 9) with no cStat that is not voided is marked
                        // "999" and returns an empty string rather than null.
                        if (dest.NFCe_TipoEmissao == 9)
                            if (src.NotaFiscalEletronica != null && string.IsNullOrEmpty(src.NotaFiscalEletronica.NFCe_cStat))
                                if (src.NotaFiscalEletronica.Inutilizada == null || (bool)src.NotaFiscalEletronica.Inutilizada == false)
                                {
                                    //Contigencia sem retorno na hora colocar status 999 para tentar redox em Pedido_Trigger
                                    dest.NFCe_cStat = "999";
                                    return string.Empty;
                                }

                            // This check is a separate statement from the type-9 chain, so it
                            // applies to any emission type.
                            if (src.NotaFiscalEletronica != null && src.NotaFiscalEletronica.Inutilizada != null && (bool)src.NotaFiscalEletronica.Inutilizada == true)
                            {
                                // A voided invoice gets cStat "102" and returns its emission time
                                // with a UTC offset such as "-03:00", or null when there is no
                                // emission time.
                                dest.NFCe_cStat = "102";

                                if (src.NotaFiscalEletronica.DataHoraEmissao == null)
                                    return null;

                                DateTime dataNotNull = (DateTime)src.NotaFiscalEletronica.DataHoraEmissao;
                                return dataNotNull.ToString("yyyy-MM-ddTHH:mm:sszzz");
                            }

                    // Any other case, including a null NotaFiscalEletronica, returns null.
                    return null;
                }))
                .ForMember(dest => dest.Mensagem, opt => opt.MapFrom((PedidoVendaCompletaBriveVoDto src, Pedido dest, string member, ResolutionContext context) =>
                {

                    if (src.ID == 0)
                        return string.Empty;

                        // The ID is padded to ten digits, so 1234 becomes "PV: 0000001234".
                        var pvid = $"PV: {src.ID.ToString().PadLeft(10, '0')}";
                        // When the destination observation already holds the tag, the source
                        // observation is returned as is, so mapping again does not add a second
                        // tag.
                        if (!string.IsNullOrEmpty(src.Observacao) && dest.Observacao.Contains(pvid))
                            return src.Observacao;

                        // Otherwise the tag line is followed by the observation, each ending in a
                        // line break; a null observation leaves the second line empty.
                        var obs = new StringBuilder();
                        obs.AppendLine(pvid);
                        obs.AppendLine(src.Observacao);

                        return obs.ToString();

                }))
                .ForMember(dest => dest.Lacrar, opt => opt.MapFrom(src => true))
                .ForMember(dest => dest.Itens, opt => opt.MapFrom<List<PedidoItem>>((src, dest, destMember, context) => {
                    // The item map's NFCe_infAdprod resolver reads these keys, so they must be set
                    // before the list is mapped.
                    context.Options.Items["OrigemVenda"] = src.OrigemVenda;
                    context.Options.Items["NumeroChamada"] = src.NumeroChamada;
                    context.Options.Items["Mesa"] = src.Mesa;
                    return context.Mapper.Map<List<PedidoItem>>(src.Itens);
                }))
                .ForMember(dest => dest.Pagamentos, opt => opt.MapFrom<List<Pagamento>>((src, dest, destMember, context) => {
                    // Prazo on each payment is counted in days from this value, so it must be set
                    // before the payments are mapped. Like DataVenda, it falls back to CreatedAt
                    // when ApiDataHoraVenda is empty.
                    context.Options.Items["DataVenda"] = (string.IsNullOrEmpty(src.ApiDataHoraVenda) ? src.CreatedAt : src.ApiDataHoraVenda).ToDateTimeSafe();
                    // The value is stored boxed, and the payment map unboxes it as int.
                    context.Options.Items["PedidoID"] = src.ID; 
                    return context.Mapper.Map<List<Pagamento>>(src.Pagamentos);
                }))
                .ForMember(dest => dest.CancelamentoUsuario, opt => opt.MapFrom(src => src.cancelado ? Utils.Util.GetUsuarioNomeByMireriaId(src.UsuarioCancelamentoId.ToString()) : null))
                .ForMember(dest => dest.online, opt => opt.MapFrom(src => true));
        }
    }
}
