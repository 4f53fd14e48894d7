/*
 * Refit client for sales: it lists pre-sales, fetches a full sale, creates one, reads totals,
 * looks up a sale by guid and releases it. The full fetch can ask for a lock through bloquear, and
 * UnlockOrder takes the guid that the lock flow works with.
 */
using Newtonsoft.Json;
using Refit;
using DorvoTia.Lib.Helpers;
using DorvoTia.Lib.Models;
using DorvoTia.Lib.Models.Dtos.BriveVo.Pedido;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace DorvoTia.Lib.ApiClients
{
    [Headers("Api-Version: v2", "Accept-Encoding: gzip")]
    public interface IOrderApi
    {
        /// <summary>
        /// The whole query string comes from the dictionary, one parameter per key and value, so
        /// the caller picks every name.
        /// </summary>
        [Get("/softauth/api/v2/vendas/pre-vendas")]
        Task<ApiResponse<ResponseModel<PedidoPreVendaBriveVoDto>>> GetOrders([Query] IDictionary<string, string> queryParams);

        /// <summary>
        /// The id fills the path, and bloquear is added to the query only when it is not null.
        /// </summary>
        [Get("/softauth/api/v2/vendas/completa/{id}")]
        Task<ApiResponse<ResponseModel<PedidoVendaCompletaBriveVoDto>>> GetFullOrder(
          string id,
          [Query] bool? bloquear = null);

        [Loggable(false, true)]
        [Headers("Content-Type: application/json")]
        [Post("/softauth/api/v2/vendas")]
        Task<ApiResponse<ResponseModel<object>>> CreateOrder([Body] PedidoInsertDto pedidoDto);

        /// <summary>
        /// Returns the totalizer DTO directly, without the ResponseModel wrapper used by the other
        /// calls.
        /// </summary>
        [Loggable(false, true)]
        [Get("/softauth/api/v2/vendas/totalizador")]
        Task<ApiResponse<PedidoTotalizadorDto>> GetOrdersTotal(
            [Query] int? page = null,
            [Query] int? per_page = null,
            [Query] int? caixa_id = null);

        /// <summary>
        /// The guid fills the path, and the result still comes back in the paged wrapper even
        /// though this is a single lookup.
        /// </summary>
        [Get("/softauth/api/v2/vendas/consultar/{guid}")]
        Task<ApiResponse<ResponseModel<PedidoConsultarGuidDto>>> GetOrderGuid(string guid);

        /// <summary>
        /// Returns a plain Task, so no response content reaches the caller.
        /// </summary>
        [Loggable(false, true)]
        [Post("/softauth/api/v2/vendas/desbloquear/{guid}")]
        Task UnlockOrder(string guid);
    }
}
