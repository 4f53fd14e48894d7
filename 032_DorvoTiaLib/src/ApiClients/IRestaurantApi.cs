/*
 * Refit client that pages through combo products, optionally filtered by produto_id.
 */
using Refit;
using DorvoTia.Lib.Models;
using Mireria.DataManager.Modelo;
using System.Threading.Tasks;

namespace DorvoTia.Lib.ApiClients
{
    [Headers("Api-Version: v2", "Accept-Encoding: gzip")]
    public interface IRestaurantApi
    {
        /// <summary>
        /// Content-Type is declared on a bodyless GET, in addition to the interface's version and
        /// gzip headers.
        /// </summary>
        [Get("/softauth/api/v2/restaurantes/produtos-combo")]
        [Headers("Content-Type: application/json")]
        Task<ApiResponse<ResponseModel<MercadoriaCombo>>> getCombos(
            [Query] int? page = null,
            [Query] int? per_page = null,
            [Query] string produto_id = null);
    }
}
