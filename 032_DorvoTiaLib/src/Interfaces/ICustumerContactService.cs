/*
 * Service contract returning customer phone contacts as a plain list, one page at a time.
 */
using Mireria.DataManager.Modelo;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace DorvoTia.Lib.Interfaces
{
    public interface ICustumerContactService
    {
        Task<List<ClienteFone>> GetCustomersContactsAsync(int? page = null, int? per_page = null);
    }
}
