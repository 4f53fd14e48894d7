/*
 * Refit client for products, sending only the version header and leaving gzip as a query flag
 * chosen per call.
 */
using Refit;
using DorvoTia.Lib.Models;
using Mireria.DataManager.Modelo;
using System.Threading.Tasks;

namespace DorvoTia.Lib.ApiClients
{
    [Headers("Api-Version: v2")]
    public interface IProductApi
    {
        /// <summary>
        /// timestamp has no placeholder in the route, so Refit sends it as a query parameter named
        /// timestamp. gzip is not nullable and is therefore always sent, false included.
        /// </summary>
        [Get("/softauth/api/v2/produtos/produtos")]
        Task<ApiResponse<ResponseModel<Mercadoria>>> GetProductsAsync(long? timestamp, [Query] int? page = null, [Query] int? per_page = null, [Query] bool gzip = false);

        /// <summary>
        /// ultima_sincronizacao is written into the template itself, and the timestamp fills its
        /// value while paging is appended after it.
        /// </summary>
        [Get("/softauth/api/v2/produtos/produtos?ultima_sincronizacao={timestamp}")]
        Task<ApiResponse<ResponseModel<Mercadoria>>> GetProductsByTimeStampAsync(long? timestamp, [Query] int? page = null, [Query] int? per_page = null, [Query] bool gzip = false);

    }
}
