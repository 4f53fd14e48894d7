/*
 * Service contract returning fiscal links as a plain list, by page, with an optional gzip flag.
 */
using DorvoTia.Lib.Models;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace DorvoTia.Lib.Interfaces;

public interface IVinculoFiscalService
{
    Task<List<VinculoFiscalApiModel>> GetVinculosFiscaisAsync(
        int? page = null,
        bool gzip = false);
}
