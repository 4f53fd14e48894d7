/*
 * Service contract for listing customers as a plain List of Cliente.
 */
using Mireria.DataManager.Modelo;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace DorvoTia.Lib.Interfaces
{
    public interface ICustumerService
    {
        /// <summary>
        /// The parameters mirror both ICustomerApi calls: timestamp from the path-based one, and
        /// the query filters from the other.
        /// </summary>
        Task<List<Cliente>> GetCustomersAsync(
            int? page = null,
            int? per_page = null,
            long? timestamp = null,
            string nome = null,
            string id = null,
            string cpf_cnpj = null,
            string funcionario_id = null,
            string ultima_sincronizacao = null);
    }
}
