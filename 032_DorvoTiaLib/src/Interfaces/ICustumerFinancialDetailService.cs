/*
 * Service contract for customer financial details, by id or as a paged list.
 */
using Mireria.DataManager.Modelo;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace DorvoTia.Lib.Interfaces
{
    public interface ICustumerFinancialDetailService
    {
        /// <summary>
        /// Yields one Cliente rather than a list.
        /// </summary>
        Task<Cliente> GetCustomerFinancialDetailByIdAsync(int id);

        /// <summary>
        /// Paged form: page and per_page are optional.
        /// </summary>
        Task<List<Cliente>> GetCustumerFinancialDetailAsync(int? page = null, int? per_page = null);
    }
}
