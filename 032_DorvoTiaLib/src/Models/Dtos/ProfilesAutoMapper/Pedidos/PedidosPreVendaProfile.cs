/*
 * Configures AutoMapper to turn a pre-sale order DTO into a Pedido, plus maps for its client and
 * seller. The order map sets the sale date and time, copies the electronic fiscal note fields, and
 * derives NFCe_Data in a custom resolver that may also set NFCe_cStat. It also builds a single
 * order item from the sale value. The client map declared at the end is what the order's Cliente
 * member uses.
 */
using AutoMapper;
using Mireria.DataManager.Modelo;
using DorvoTia.Lib.Helpers.Conversions.Util;
using DorvoTia.Lib.Models.Dtos.BriveVo.Pedido;
using DorvoTia.Lib.Utils;
using System;
using System.Collections.Generic;

namespace DorvoTia.Lib.Models.Dtos.ProfilesAutoMapper.Pedidos
{
    public class PedidosPreVendaProfile : Profile
    {
        public PedidosPreVendaProfile()
        {
            // When ApiDataHoraVenda is empty, DataVenda and HoraVenda both take the current
            // moment, time included; otherwise DataVenda keeps only the parsed date. NomeFantasia
            // is overwritten with RazaoSocial after the client is mapped. NFCe_Serie falls back to
            // NumeroCaixa when there is no note or its series is empty. Valor becomes one item
            // with quantity 1 and also fills subtotal and total, so Valor "10" gives one item
            // priced 10 and totals of 10. Cancellation user and time are filled only when
            // cancelado is set.
            CreateMap<PedidoPreVendaBriveVoDto, Pedido>()
                .ForMember(dest => dest.Cliente, opt => opt.MapFrom(src => src.Cliente))
                .ForPath(dest => dest.Cliente.NomeFantasia, opt => opt.MapFrom(src => src.Cliente.RazaoSocial))
                .ForMember(dest => dest.DataVenda,
                opt => opt.MapFrom(src => string.IsNullOrEmpty(src.ApiDataHoraVenda) ? DateTime.Now : src.ApiDataHoraVenda.ToDateTimeSafe().Date))
                .ForMember(dest => dest.HoraVenda,
                opt => opt.MapFrom(src => string.IsNullOrEmpty(src.ApiDataHoraVenda) ? DateTime.Now : src.ApiDataHoraVenda.ToDateTimeSafe()))
                .ForMember(dest => dest.VendedorID, opt => opt.MapFrom(src => src.Vendedor.VendedorID))
                .ForMember(dest => dest.NumeroCupomFiscal, opt => opt.MapFrom(src => src.NotaFiscalEletronica.Numero))
                .ForMember(dest => dest.NFCe_NRO, opt => opt.MapFrom(src => src.NotaFiscalEletronica.Numero))
                .ForMember(dest => dest.NFCe_Chave, opt => opt.MapFrom(src => src.NotaFiscalEletronica.ChaveAcesso))
                .ForMember(dest => dest.NFCe_Serie, opt => opt.MapFrom(src => src.NotaFiscalEletronica != null && !string.IsNullOrEmpty(src.NotaFiscalEletronica.Serie) ? src.NotaFiscalEletronica.Serie : src.NumeroCaixa))
                .ForMember(dest => dest.NFCe_Protocolo, opt => opt.MapFrom(src => src.NotaFiscalEletronica.NumeroProtocolo))
                .ForMember(dest => dest.NFCe_DigestValue, opt => opt.MapFrom(src => src.NotaFiscalEletronica.DigestValue))
                .ForMember(dest => dest.NFCe_Recibo, opt => opt.MapFrom(src => src.NotaFiscalEletronica.NumeroRecibo))
                .ForMember(dest => dest.NFCe_TipoEmissao,
                opt => opt.MapFrom(src => src.NotaFiscalEletronica.TipoEmissao))
                .ForMember(dest => dest.NFCe_tpAmb,
                opt => opt.MapFrom(src => src.NotaFiscalEletronica.TipoAmbiente))
                .ForMember(dest => dest.NFCe_MsgErro, opt => opt.MapFrom(src => src.NotaFiscalEletronica.MensagemErro))
                .ForMember(dest => dest.NFCe_cStat, opt => opt.MapFrom(src => src.NotaFiscalEletronica.CodigoStatus))
                .ForMember(dest => dest.NFCe_Data, opt => opt.MapFrom((src, dest, member, context) =>
                {
                    // An authorization timestamp wins over every other case and is returned in
                    // round-trip ISO 8601 form, whatever the emission type.
                    if (src.NotaFiscalEletronica != null)
                        if (src.NotaFiscalEletronica.DataHoraAutorizacao != null)
                            return src.NotaFiscalEletronica.DataHoraAutorizacao.Value.ToString("o");
                    // Reads the destination's NFCe_TipoEmissao, so this branch depends on that
                    // member already holding the mapped TipoEmissao when the resolver runs.
                    if (dest.NFCe_TipoEmissao == (int)Enum.NFCe.TipoEmissao.OffLine)
                    {
                        // An offline note with no status code that is not marked Inutilizada gets
                        // the field-error status and an empty string rather than null.
                        if (src.NotaFiscalEletronica != null)
                            if (string.IsNullOrEmpty(src.NotaFiscalEletronica.CodigoStatus) && (src.NotaFiscalEletronica.Inutilizada == null || src.NotaFiscalEletronica.Inutilizada == false))
                            {
                                dest.NFCe_cStat = ((int)Enum.NFCe.CodigoStatus.NFCeEmCampoErro).ToString();
                                return string.Empty;
                            }
                        // A note marked Inutilizada gets the matching status and its emission
                        // time, or null when DataHoraEmissao is missing.
                        if (src.NotaFiscalEletronica?.Inutilizada != null && src.NotaFiscalEletronica.Inutilizada == true)
                        {
                            dest.NFCe_cStat = ((int)Enum.NFCe.CodigoStatus.NFCeInutilizada).ToString();
                            return src.NotaFiscalEletronica.DataHoraEmissao?.ToString("o");
                        }

                    }
                    // Notes that are not offline and have no authorization time leave NFCe_Data
                    // null, as do offline notes that match neither case above.
                    return null;
                }))
                .ForMember(d => d.Itens, m => m.MapFrom(s => new List<PedidoItem> { new PedidoItem { Quantidade = 1, Preco = s.Valor.ToDecimalSafe(0) } }))
                .ForMember(d => d.ValorSubTotal, m => m.MapFrom(s => s.Valor.ToDecimalSafe(0)))
                .ForMember(d => d.ValorTotal, m => m.MapFrom(s => s.Valor.ToDecimalSafe(0)))
                .ForMember(d => d.CancelamentoUsuario, m => m.MapFrom(s => s.cancelado ? Util.GetUsuarioNomeByMireriaId(s.UsuarioCancelamentoId) : null))
                .ForMember(d => d.CancelamentoDataHora, m => m.MapFrom(s => s.cancelado ? s.DataHoraCancelamento.ToDateTimeSafe() : (Nullable<DateTime>)null))
            ;
            // Maps by matching member names only.
            CreateMap<ClientePreVendaDto, Cliente>();
            CreateMap<VendedorPreVendaDto, Vendedor>();

        }
    }
}
