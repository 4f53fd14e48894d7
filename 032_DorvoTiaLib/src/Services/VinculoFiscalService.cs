/*
 * Downloads tax linkage rows through IVinculoFiscalApi. When no page is given, it follows the page
 * metadata until no page remains; otherwise it fetches only the requested page. Rows from each
 * page are appended in order, and the last page's date_sync is stored in _latestTimestamp only
 * after every page has succeeded. A failed response or an exception ends with an empty list, and
 * the synchronous wrapper blocks on the async method.
 */
using Newtonsoft.Json;
using DorvoTia.Lib.ApiClients;
using DorvoTia.Lib.Interfaces;
using DorvoTia.Lib.Models;
using System;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace DorvoTia.Lib.Services
{
    public class VinculoFiscalService : IVinculoFiscalService
    {
        private readonly IVinculoFiscalApi _vinculoFiscalApi;
        private long _latestTimestamp;

        public VinculoFiscalService(IVinculoFiscalApi vinculoFiscalApi)
        {
            _vinculoFiscalApi = vinculoFiscalApi;
        }

        /// <summary>
        /// Método para obter vínculos fiscais, lida automaticamente a paginação se necessário, recupera os vínculos fiscais
        /// </summary>
        /// <returns>Retorna a lista de vínculos fiscais</returns>
        public async Task<List<VinculoFiscalApiModel>> GetVinculosFiscaisAsync(int? page = null, bool gzip = false)
        {
            try
            {
                var currentPage = page ?? 1; // Define a página inicial
                var vinculosFiscais = new List<VinculoFiscalApiModel>();
                var metaInfo = new MetaInfo();
                bool hasNextPage;
                long dateSync;

                do
                {
                    // Realiza a requisição
                    var response = await _vinculoFiscalApi.GetVinculosFiscaisAsync(currentPage, gzip).ConfigureAwait(false);

                    // A failure on any page returns an empty list and discards the pages already
                    // gathered.
                    if (!response.IsSuccessStatusCode || response.Content?.Data == null)
                    {
                        Log.Logger.GravarLog(null, $"Erro na resposta: {response.Error}", true);
                        return new List<VinculoFiscalApiModel>();
                    }

                    vinculosFiscais.AddRange(response.Content.Data);
                    // Meta arrives untyped, so it is turned back into text and parsed as MetaInfo;
                    // a null Meta throws here, and the catch returns an empty list.
                    metaInfo = JsonConvert.DeserializeObject<MetaInfo>(response.Content.Meta.ToString());
                    dateSync = response.Content.DateSync;

                    // Incrementa a página apenas se houver próximas páginas
                    hasNextPage = metaInfo.Page?.Count != 1 && metaInfo.Page?.Next != null && page == null;
                    // hasNextPage is true only when no page was requested, Next is set and Count
                    // is not 1. For example, with Count 3 and a start at page 1, pages 1, 2 and 3
                    // are fetched, and the currentPage <= Count check stops at 4 even if Next is
                    // still set.
                    if (hasNextPage)
                    {
                        currentPage++;
                        hasNextPage = currentPage <= metaInfo.Page.Count;
                    }

                } while (hasNextPage);

                // Atualiza o timestamp mais recente
                _latestTimestamp = dateSync;

                return vinculosFiscais;
            }
            catch (Exception exception)
            {
                Log.Logger.GravarLog(exception, exception.Message, true);
                return new List<VinculoFiscalApiModel>();
            }
        }

        public List<VinculoFiscalApiModel> GetVinculosFiscais(int? page = null, bool gzip = false)
        {
            try
            {
                // GetAwaiter().GetResult() blocks the calling thread and rethrows the original
                // exception rather than an AggregateException.
                return GetVinculosFiscaisAsync(page, gzip).GetAwaiter().GetResult();
            }
            catch (Exception excepetion)
            {
                Log.Logger.GravarLog(excepetion, excepetion.Message, true);
                return new List<VinculoFiscalApiModel>();
            }
        }

    }
}
