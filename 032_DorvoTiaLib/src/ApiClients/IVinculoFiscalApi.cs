/*
 * Refit client for fiscal links, sending the version header and an explicit gzip flag.
 */
using Refit;
using DorvoTia.Lib.Models;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace DorvoTia.Lib.ApiClients;

[Headers("Api-Version: v2")]
public interface IVinculoFiscalApi
{
    /// <summary>
    /// The response uses LegacyResponseModel around a List. page has no Query attribute but,
    /// matching no route placeholder, is still sent as a query parameter.
    /// </summary>
    [Get("/softauth/api/v2/nfenfce/vinculos-fiscais")]
    Task<ApiResponse<LegacyResponseModel<List<VinculoFiscalApiModel>>>> GetVinculosFiscaisAsync(
        int? page = null,
        [Query] bool gzip = false);
}
