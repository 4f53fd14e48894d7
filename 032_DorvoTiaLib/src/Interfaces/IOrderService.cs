/*
 * Service contract for sales: listing, full fetch with an optional lock, totals, guid lookup and
 * unlock. Its return types are plain DTOs or lists, without the Refit ApiResponse wrapper.
 */
using DorvoTia.Lib.Models.Dtos.BriveVo.Pedido;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace DorvoTia.Lib.Interfaces;

public interface IOrderService
{
    /// <summary>
    /// Named filters stand in for the dictionary that IOrderApi.GetOrders takes, and every filter
    /// is optional.
    /// </summary>
    Task<List<PedidoPreVendaBriveVoDto>> GetOrdersAsync(int? page = null,
            int? per_page = null,
            string data_inicial = null,
            string data_final = null,
            bool? faturada = null,
            bool? cancelada = null,
            bool? inutilizada = null,
            bool? pendete = null,
            bool? pre_venda_pdv = null,
            string serie = null,
            string numero_nfce = null,
            int? venda_id = null,
            int? caixa_funcoes_id = null,
            bool? integracao_delivery = null,
            int? entregador_id = null,
            string numero_pre_venda = null,
            int? numero_documento = null);

    /// <summary>
    /// The tuple pairs the order list with a second string named GuidOrder.
    /// </summary>
    Task<(List<PedidoVendaCompletaBriveVoDto>, string GuidOrder)> GetFullOrderAsync(
        string id,
        bool? bloquear = null);

    Task<PedidoTotalizadorDto> GetOrdersTotalAsync(int? page = null, int? per_page = null, int? caixa_id = null);

    Task<PedidoConsultarGuidDto> GetOrderGuidAsync(string guid);

    /// <summary>
    /// Synchronous and void, unlike IOrderApi.UnlockOrder, so callers get no completion signal or
    /// result.
    /// </summary>
    void UnlockOrder(string guid);
}
