/*
 * Service contract that loads products as Mercadoria.
 */
using DorvoTia.Lib.Models;
using Mireria.DataManager.Modelo;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace DorvoTia.Lib.Interfaces;

public interface IProductService
{
    /// <summary>
    /// regimeTributario is the only required argument. Fiscal links and groups can be passed in as
    /// lists that are already loaded.
    /// </summary>
    Task<List<Mercadoria>> GetProductsAsync(
            int regimeTributario,
            long? timestamp = null,
            int? page = null,
            int? per_page = null,
            bool gzip = false,
            List<VinculoFiscalApiModel> vinculosFiscais = null,
            List<Grupo> listaGrupos = null);
}
