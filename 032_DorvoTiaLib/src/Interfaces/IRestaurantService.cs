/*
 * Service contract returning combo products as a plain list, paged, optionally filtered by
 * product.
 */
using Mireria.DataManager.Modelo;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace DorvoTia.Lib.Interfaces;

public interface IRestaurantService
{
    Task<List<MercadoriaCombo>> GetCombosAsync(
        int? page = null,
        int? per_page = null,
        string produto_id = null);
}
