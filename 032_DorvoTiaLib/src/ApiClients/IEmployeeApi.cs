/*
 * Refit client listing employees as Vendedor records, with optional name and last-sync filters.
 */
using Refit;
using DorvoTia.Lib.Models;
using Mireria.DataManager.Modelo;
using System.Threading.Tasks;

namespace DorvoTia.Lib.ApiClients
{
    [Headers("Api-Version: v2", "Accept-Encoding: gzip")]
    public interface IEmployeeApi
    {
        /// <summary>
        /// Adds a Content-Type header to a GET that sends no body, on top of the interface-level
        /// version and gzip headers.
        /// </summary>
        [Get("/softauth/api/v2/funcionarios")]
        [Headers("Content-Type: application/json")]
        Task<ApiResponse<ResponseModel<Vendedor>>> getEmployees(
            [Query] int? page = null,
            [Query] int? per_page = null,
            [Query] string nome = null,
            [Query] string ultima_sincronizacao = null);
    }
}
