/*
 * Service contract returning product groups as a plain list, paged, with an optional name filter.
 */
using Mireria.DataManager.Modelo;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace DorvoTia.Lib.Interfaces;

public interface IGroupService
{
    Task<List<Grupo>> GetGroupsAsync(
        int? page = null,
        int? per_page = null,
        string nome = null);
}
