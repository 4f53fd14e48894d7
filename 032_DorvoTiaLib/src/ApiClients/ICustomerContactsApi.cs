/*
 * Refit client that pages through customer phone contacts, using the shared version and gzip
 * headers.
 */
using Refit;
using DorvoTia.Lib.Helpers;
using DorvoTia.Lib.Models;
using Mireria.DataManager.Modelo;
using System.Threading.Tasks;

namespace DorvoTia.Lib.ApiClients
{
    [Headers("Api-Version: v2", "Accept-Encoding: gzip")]
    public interface ICustomerContactsApi
    {
        /// <summary>
        /// Query names come from the parameter names, so this call sends perPage.
        /// </summary>
        [Get("/softauth/api/v2/clientes/contato")]
        Task<ApiResponse<ResponseModel<ClienteFone>>> GetCustomersContactsAsync(
            [Query] int? page = null,
            [Query] int? perPage = null);
    }
}
