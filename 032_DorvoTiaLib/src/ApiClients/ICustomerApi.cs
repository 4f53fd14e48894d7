/*
 * Refit client for customer listings that sends the same version and gzip headers on every call.
 * Each page comes back as an ApiResponse wrapping a ResponseModel of Cliente.
 */
using Refit;
using DorvoTia.Lib.Models;
using Mireria.DataManager.Modelo;
using System.Threading.Tasks;

namespace DorvoTia.Lib.ApiClients
{
    [Headers("Api-Version: v2", "Accept-Encoding: gzip")]
    public interface ICustomerApi
    {
        /// <summary>
        /// Each argument becomes a query parameter named exactly as written, so the snake_case
        /// names are the wire names, and Refit leaves out those that are null.
        /// </summary>
        [Get("/softauth/api/v2/clientes/clientes")]
        Task<ApiResponse<ResponseModel<Cliente>>> GetCustomersAsync(
            [Query] int? page = null,
            [Query] int? per_page = null,
            [Query] string nome = null,
            [Query] string id = null,
            [Query] string cpf_cnpj = null,
            [Query] string funcionario_id = null,
            [Query] string ultima_sincronizacao = null);


        /// <summary>
        /// The timestamp fills a path segment rather than a query value, while paging still travels
        /// in the query string.
        /// </summary>
        [Get("/softauth/api/v2/clientes/clientes/ultima_sincronizacao/{timestamp}")]
        Task<ApiResponse<ResponseModel<Cliente>>> GetCustomersByTimestampAsync(
          long? timestamp,
          [Query] int? page = null,
          [Query] int? per_page = null);
    }
}
