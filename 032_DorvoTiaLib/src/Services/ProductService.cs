/*
 * GetProductsAsync walks the product pages, using the full listing when timestamp is 0 and the
 * changes-since-timestamp query otherwise. It first hands ProductConversion the fiscal links and
 * groups passed in, then converts each product with ProductConversion.ConvertModel for the given
 * tax regime. It times and logs the request phase, the conversion phase and the whole routine. A
 * failed try calls the method again from the current page, up to three times in a row. Each ending
 * path (success, error response or giving up) calls ResetState so the next call starts idle, and
 * GetProducts blocks on the read and returns DateSync through its ref timestamp.
 */
using Newtonsoft.Json;
using Refit;
using Mireria.DataManager.Modelo;
using DorvoTia.Lib.ApiClients;
using DorvoTia.Lib.Helpers.Conversions;
using DorvoTia.Lib.Helpers.Conversions.Util;
using DorvoTia.Lib.Interfaces;
using DorvoTia.Lib.Log;
using DorvoTia.Lib.Models;
using DorvoTia.Lib.Utils;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Runtime.Remoting.Channels;
using System.Threading.Tasks;
using Util = DorvoTia.Lib.Utils.Util;

namespace DorvoTia.Lib.Services
{
    /// <summary>
    /// Pulls product pages from the shop API and converts them to the local model. The page state,
    /// the attempt counter and the accumulated list are instance fields, so retries on the same
    /// instance share them.
    /// </summary>
    public class ProductService : IProductService
    {
        private readonly IProductApi _productApi;
        /// <summary>
        /// Raw pages of the current read. The list is not cleared at call start but by ResetState
        /// on each ending path, so retries add to it.
        /// </summary>
        private List<Mercadoria> _allProducts = new List<Mercadoria>();
        /// <summary>
        /// Seeded from the caller's text by GetProducts and replaced by the server's DateSync after
        /// a complete read. ResetState leaves it alone so GetProducts can still return it.
        /// </summary>
        private long _latestTimestamp;
        /// <summary>
        /// Counts failed tries in a row. It is reset after each good page and by ResetState.
        /// </summary>
        private int attemptCount;
        private int maxAttempts = 3;
        /// <summary>
        /// A value of 0 means no read is in progress. The check at the top of GetProductsAsync uses
        /// this to tell a fresh call from a retry.
        /// </summary>
        private int currentPage;
        private int currentPerPage;
        private bool pageIsInformed;
        public ProductService(IProductApi productApi)
        {
            _productApi = productApi;
        }

        /// <summary>
        /// Returns the instance to idle: empty list, page 0, no single-page flag and no failures.
        /// It must run before leaving GetProductsAsync other than by a retry, or the next call
        /// would start with old pages and be taken for a retry.
        /// </summary>
        private void ResetState()
        {
            _allProducts.Clear();
            currentPage = 0;
            pageIsInformed = false;
            attemptCount = 0;
        }

        public async Task<List<Mercadoria>> GetProductsAsync(int regimeTributario, long? timestamp = null, int? page = null, int? per_page = null, bool gzip = false, List<VinculoFiscalApiModel> vinculosFiscais = null, List<Grupo> listaGrupos = null)
        {
            // Used only in retry log lines. GetProducts always passes a number, so the full
            // listing is chosen exactly when that number is 0.
            string endpoint = Util.GetEndpointFromInterface<IProductApi>(timestamp == 0 ? "GetProductsAsync" : "GetProductsByTimeStampAsync");
            try
            {
                // The condition holds whenever page has a value. The flag is set only while
                // currentPage is 0, that is on a fresh call, because a retry passes its
                // currentPage as page and must not turn a full read into a single-page one.
                if (page != null || page > 0)
                {
                    if (currentPage == 0)
                        pageIsInformed = true;
                }

                currentPage = page.GetValueOrDefault(1);
                currentPerPage = per_page.GetValueOrDefault(500);
                // Set on each call, retries included, before conversion runs, so ConvertModel sees
                // this call's fiscal links and groups.
                ProductConversion.ListaVinculosFiscais = vinculosFiscais;
                ProductConversion.ListaGrupos = listaGrupos;
                // New stopwatches are created per call, so after a retry the logged times cover
                // only the call that finished, not the earlier failed tries.
                Stopwatch tempoRotina = new Stopwatch();
                Stopwatch tempoRequisicoes = new Stopwatch();
                tempoRotina.Start();
                tempoRequisicoes.Start();
                Logger.GravarLog(null, $"#Iniciando serviço de buscar produtos.\n###Início das requisições:", true);
                ApiResponse<ResponseModel<Mercadoria>> response;
                do
                {
                    // Faz a requisição para obter os dados
                    if (timestamp != 0)
                    {
                        response = await _productApi.GetProductsByTimeStampAsync(timestamp, currentPage, currentPerPage,gzip).ConfigureAwait(false);
                    }
                    else
                    {
                        response = await _productApi.GetProductsAsync(null, currentPage, currentPerPage, gzip).ConfigureAwait(false);
                    }
                    // Verifique se a requisição foi bem-sucedida
                    if (response.IsSuccessStatusCode && (response.Content?.Data != null))
                    {
                        // Adiciona os produtos da página atual à lista total
                        _allProducts.AddRange(response.Content.Data);
                        // Reset after each good page, so maxAttempts limits failures in a row.
                        attemptCount = 0;
                    }
                    else
                    {
                        Logger.GravarLog(null, $"Erro na resposta: {response.Error}", true);
                        // An error status or missing data ends the read. Pages already collected
                        // are dropped, state is reset and an empty list is returned without
                        // retrying.
                        ResetState();
                        return new List<Mercadoria>();
                    }

                    // Verifica se há mais páginas
                    if (response.Content.LastPage != 1 && response.Content.NextPageUrl != null)
                    {
                        int lastPage = response.Content.LastPage;
                        if (pageIsInformed)
                        {
                            break;
                        }
                        // Example with LastPage 3: pages 1 and 2 each advance currentPage. Page 3
                        // either has no NextPageUrl and breaks, or it raises currentPage to 4 and
                        // the while test ends the loop.
                        currentPage++;
                    }
                    else
                    {
                        break;
                    }
                } while (currentPage <= response.Content.LastPage); // Continuará até que todas as páginas sejam consultadas

                tempoRequisicoes.Stop();
                Logger.GravarLog(null, $"###Fim das requisições dos produtos.\n###Requisições realizadas em {tempoRequisicoes.GetFormattedDuration()}", true);
                // Stores the DateSync of the last page read, which GetProducts hands back for the
                // next incremental read.
                _latestTimestamp = response.Content.DateSync;

                List<Mercadoria> produtosAtualizadosEConvertidos = new List<Mercadoria>();
                if (_allProducts.Count() > 0)
                {
                    Stopwatch tempoConversao = new Stopwatch();
                    Logger.GravarLog(null, $"###Início da conversão no modelo.", true);
                    tempoConversao.Start();
                    foreach (var product in _allProducts)
                    {
                        // Each product is converted with the same regimeTributario into a separate
                        // list, so clearing _allProducts afterwards does not touch the result.
                        produtosAtualizadosEConvertidos.Add(ProductConversion.ConvertModel(regimeTributario, product));
                    }
                    tempoConversao.Stop();
                    Logger.GravarLog(null, $"###Fim da conversão.\n###Conversão realizada em {tempoConversao.GetFormattedDuration()}", true);
                }

                tempoRotina.Stop();
                Logger.GravarLog(null, $"#Fim do serviço de buscar produtos (requisições + conversão em lista)\n{tempoRotina.GetFormattedDuration()}", true);
                // Must follow the conversion, since ResetState empties _allProducts.
                ResetState();
                return produtosAtualizadosEConvertidos;
            }
            catch (TaskCanceledException ex)
            {
                if (attemptCount == maxAttempts)
                {
                    Logger.GravarLog(ex, ex.Message ?? "", true);
                    ResetState();
                    return new List<Mercadoria>();
                }
                else
                {
                    attemptCount++;
                    Logger.GravarLog(null, $"{endpoint}\nSem resposta, tentativa {attemptCount} de {maxAttempts}... Página atual {currentPage}.", true);
                    // Passing currentPage as page resumes at the page that failed. Because
                    // currentPage is nonzero, pageIsInformed and the collected pages carry over.
                    return await GetProductsAsync(regimeTributario, timestamp, currentPage, currentPerPage, gzip, vinculosFiscais, listaGrupos);
                }
            }
            catch (Exception ex)
            {
                if (attemptCount == maxAttempts)
                {
                    Logger.GravarLog(ex, ex.Message ?? "", true);
                    ResetState();
                    return new List<Mercadoria>();
                }
                else
                {
                    attemptCount++;
                    Logger.GravarLog(null, $"{endpoint}\nSem resposta, tentativa {attemptCount} de {maxAttempts}... Página atual {currentPage}.", true);
                    // Any other exception takes the same retry path as a cancelled request.
                    return await GetProductsAsync(regimeTributario, timestamp, currentPage, currentPerPage, gzip, vinculosFiscais, listaGrupos);
                }
            }
        }

        /// <summary>
        /// Unlike GetProductsAsync, gzip defaults to true here.
        /// </summary>
        public List<Mercadoria> GetProducts(int regimeTributario, ref string timestamp, int? page = null, int? per_page = null, bool gzip = true, List<VinculoFiscalApiModel> vinculosFiscais = null, List<Grupo> listaGrupos = null)
        {
            try
            {
                // Text that is not an int, including numbers beyond the int range, gives 0 and the
                // full listing. For example, "500" gives 500 and the timestamp query.
                if (int.TryParse(timestamp, out int result))
                    _latestTimestamp = int.Parse(timestamp);
                else
                    _latestTimestamp = 0;

                // Chama o método assíncrono e bloqueia até que ele termine e obtém o resultado
                List<Mercadoria> responseMercadoriaList = GetProductsAsync(regimeTributario, _latestTimestamp, page, per_page, gzip, vinculosFiscais, listaGrupos).GetAwaiter().GetResult();
                // Holds the server's DateSync after a completed read. After an error response or
                // giving up, it still holds the parsed input.
                timestamp = _latestTimestamp.ToString();
                return responseMercadoriaList;
            }
            catch (Exception ex)
            {
                // Anything that escapes the blocking call ends here as an empty list, and
                // timestamp keeps its input value.
                Logger.GravarLog(ex, ex.Message, true);
                return new List<Mercadoria>();
            }
        }
    }
}
