/*
 * Refit client for customer financial details, reachable one customer at a time or as pages.
 */
using Refit;
using DorvoTia.Lib.Models;
using Mireria.DataManager.Modelo;
using System.Threading.Tasks;

namespace DorvoTia.Lib.ApiClients
{
    [Headers("Api-Version: v2", "Accept-Encoding: gzip")]
    public interface ICustomerFinancialsDetailsApi
    {
        /// <summary>
        /// Returns a bare Cliente rather than a paged ResponseModel, and AliasAs binds the id
        /// argument to the path placeholder.
        /// </summary>
        [Get("/softauth/api/v2/clientes/financeiro/detalhe/{id}")]
        Task<ApiResponse<Cliente>> GetCustomerFinancialDetailByIdAsync(
            [AliasAs("id")] int id);

        /// <summary>
        /// The paged form wraps the same Cliente type in ResponseModel and sends perPage as the
        /// query name.
        /// </summary>
        [Get("/softauth/api/v2/clientes/financeiro/detalhe")]
        Task<ApiResponse<ResponseModel<Cliente>>> GetCustumersFinancialsDetailsAsync(
            [Query] int? page = null,
            [Query] int? perPage = null);
    }
}
