/*
 * Service contract returning employees as Vendedor records, paged, with optional name and
 * last-sync filters.
 */
using Mireria.DataManager.Modelo;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace DorvoTia.Lib.Interfaces;

public interface IEmployeeService
{
    Task<List<Vendedor>> GetEmployeesAsync(
        int? page = null,
        int? per_page = null,
        string nome = null,
        string ultima_sincronizacao = null);
}
