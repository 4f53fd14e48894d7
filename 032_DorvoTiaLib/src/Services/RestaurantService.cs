using Refit;
using Mireria.DataManager.Modelo;
using DorvoTia.Lib.ApiClients;
using DorvoTia.Lib.Interfaces;
using DorvoTia.Lib.Log;
using DorvoTia.Lib.Models;
using DorvoTia.Lib.Utils;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;

namespace DorvoTia.Lib.Services
{
    /// <summary>
    /// Downloads restaurant combos page by page. Only the attempt counter is shared across calls.
    /// Page state and results are local to each call.
    /// </summary>
    public class RestaurantService : IRestaurantService
    {
        private readonly IRestaurantApi _restaurantApi;
        private int attemptCount;
        private readonly int maxAttempts = 3;

        public RestaurantService(IRestaurantApi restaurantApi)
        {
            _restaurantApi = restaurantApi;
        }

        public async Task<List<MercadoriaCombo>> GetCombosAsync(int? page = null, int? per_page = null, string produto_id = null)
        {
            List<MercadoriaCombo> combos = new List<MercadoriaCombo>();
            // Any positive page means only that single page is read.
            bool pageIsInformed = page.HasValue && page.Value > 0;
            int currentPage = page.GetValueOrDefault(1);
            int currentPerPage = per_page.GetValueOrDefault(500);
            // Used only in retry log messages.
            string endpoint = Util.GetEndpointFromInterface<IRestaurantApi>("getCombos");

            try
            {
                // Continua iterando pelas páginas até obter todos os combos
                ApiResponse<ResponseModel<MercadoriaCombo>> response;
                do
                {
                    response = await _restaurantApi.getCombos(currentPage, currentPerPage, produto_id).ConfigureAwait(false);

                    if (response.IsSuccessStatusCode && response.Content?.Data != null)
                    {
                        // Usa processamento paralelo para converter os combos
                        var combosDaPagina = response.Content.Data
                            .AsParallel()
                            .WithDegreeOfParallelism(Environment.ProcessorCount)
                            .ToList();

                        // AsParallel without AsOrdered does not promise the API order inside a
                        // page, so combos may come out in a different order.
                        combos.AddRange(combosDaPagina);
                    }
                    else
                    {
                        if (response.Error?.Content != null)
                        {
                            // Log de erro caso a resposta traga conteúdo de erro
                            Logger.GravarLog(null, $"Erro na resposta da API: {response.Error?.Content}", true);
                        }
                        // Error content is logged only when present. The run returns an empty list
                        // and drops pages already read.
                        attemptCount = 0;
                        return new List<MercadoriaCombo>();
                    }

                    // Verifica se ainda há mais páginas
                    if (response.Content.LastPage != 1 && response.Content.NextPageUrl != null && !pageIsInformed)
                    {
                        // Example: with LastPage 4 and no page given, pages 1 to 4 are read in
                        // turn.
                        currentPage++;
                    }
                    else
                    {
                        // Sai do loop se atingiu a última página ou página informada
                        break;
                    }
                } while (currentPage <= response.Content.LastPage);

                // Reset once the read is complete, so the retries of one read are counted together.
                attemptCount = 0; // Reinicia tentativas em caso de sucesso
                return combos;
            }
            catch (ApiException apiEx)
            {
                // Tratamento de erros de API
                if (attemptCount == maxAttempts)
                {
                    Logger.GravarLog(apiEx, $"Erro ao obter funcionários após {maxAttempts} tentativas.", true);
                    // Unlike the other services, this one rethrows to the caller once the attempts
                    // run out.
                    attemptCount = 0;
                    throw;
                }

                attemptCount++;
                Logger.GravarLog(null, $"{endpoint}\nSem resposta, tentativa {attemptCount} de {maxAttempts}... Página atual {currentPage}.", true);
                // A retry starts a fresh call with the original arguments, so every page the
                // caller asked for is read again and the result stays complete.
                return await GetCombosAsync(page, per_page, produto_id); // Tenta novamente
            }
            catch (Exception ex)
            {
                // Tratamento de erros gerais
                if (attemptCount == maxAttempts)
                {
                    Logger.GravarLog(ex, $"Erro ao obter funcionários após {maxAttempts} tentativas.", true);
                    attemptCount = 0;
                    throw;
                }

                attemptCount++;
                Logger.GravarLog(null, $"{endpoint}\nSem resposta, tentativa {attemptCount} de {maxAttempts}... Página atual {currentPage}.", true);
                return await GetCombosAsync(page, per_page, produto_id); // Tenta novamente
            }
        }

        public List<MercadoriaCombo> GetCombos(int? page = null, int? per_page = null, string produto_id = null)
        {
            // Blocks until done. Exceptions rethrown after the final attempt reach the caller.
            return GetCombosAsync(page, per_page, produto_id).GetAwaiter().GetResult();
        }
    }
}
