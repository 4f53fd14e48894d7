/*
 * Refit client that pages through product groups, with an optional name filter.
 */
using Refit;
using DorvoTia.Lib.Models;
using Mireria.DataManager.Modelo;
using System.Threading.Tasks;

namespace DorvoTia.Lib.ApiClients
{
    [Headers("Api-Version: v2", "Accept-Encoding: gzip")]
    public interface IGroupApi
    {
        /// <summary>
        /// Null page, per_page or nome values are left out of the query string.
        /// </summary>
        [Get("/softauth/api/v2/produtos/grupos")]
        [Headers("Content-Type: application/json")]
        Task<ApiResponse<ResponseModel<Grupo>>> getGroups(
            [Query] int? page = null,
            [Query] int? per_page = null,
            [Query] string nome = null);
    }
}
