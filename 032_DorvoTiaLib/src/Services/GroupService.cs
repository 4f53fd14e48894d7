/*
 * Reads groups from a paged API, either one requested page or every page in turn, then converts
 * each raw group with GroupConversion.ConvertModel, giving it the full collected list. A failed
 * status returns an empty list, while a thrown exception makes the method call itself again,
 * counting tries in the attemptCount field until maxAttempts is reached and the exception is
 * rethrown. GetGroups blocks on the async version. Because the counter lives on the instance,
 * concurrent calls on one instance share it.
 */
using DorvoTia.Lib.ApiClients;
using DorvoTia.Lib.Helpers.Conversions;
using DorvoTia.Lib.Interfaces;
using DorvoTia.Lib.Log;
using DorvoTia.Lib.Models;
using DorvoTia.Lib.Utils;
using Refit;
using Mireria.DataManager.Modelo;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net.Http;
using System.Threading.Tasks;

namespace DorvoTia.Lib.Services
{
    public class GroupService : IGroupService
    {
        private readonly IGroupApi _groupApi;
        /// <summary>
        /// Carries the retry count across the recursive calls of GetGroupsAsync.
        /// </summary>
        private int attemptCount = 0;
        private readonly int maxAttempts = 3;

        public GroupService(IGroupApi groupApi)
        {
            _groupApi = groupApi;
        }

        public async Task<List<Grupo>> GetGroupsAsync(int? page = null, int? per_page = null, string nome = null)
        {
            // A null page starts at page 1 and reads onward; a missing page size defaults to 500.
            bool pageIsInformed = (page.HasValue && page > 0);
            int currentPage = page ?? 1;
            int currentPerPage = per_page ?? 500;
            var result = new List<Grupo>();
            var allGroups = new List<Grupo>();
            var endpoint = Util.GetEndpointFromInterface<IGroupApi>("getGroups");
            try
            {
                ApiResponse<ResponseModel<Grupo>> apiResponse;

                do
                {
                    apiResponse = await _groupApi.getGroups(currentPage, currentPerPage, nome).ConfigureAwait(false);

                    if (apiResponse.IsSuccessStatusCode && apiResponse.Content?.Data != null)
                    {
                        allGroups.AddRange(apiResponse.Content.Data);

                        // Example: with LastPage 3 and no page given, pages 1, 2 and 3 are read
                        // and on page 3 currentPage equals LastPage, so conversion runs.
                        if (apiResponse.Content.LastPage == 1 || apiResponse.Content.NextPageUrl == null || currentPage == apiResponse.Content.LastPage || pageIsInformed)
                        {
                            // Runs the conversions in parallel, one worker per processor; without
                            // AsOrdered the output order need not match the page order.
                            result = allGroups.AsParallel().WithDegreeOfParallelism(Environment.ProcessorCount).Select(grp =>
                            {
                                return GroupConversion.ConvertModel(grp, allGroups);
                            }).ToList();
                            // attemptCount is an instance field; it is reset whenever a read ends.
                            attemptCount = 0;
                            break;
                        }
                        currentPage++;
                    }
                    else
                    {
                        // A non-success status or null data ends the whole read with an empty
                        // list, dropping pages already collected, and logs the error body only
                        // when one exists.
                        if (apiResponse.Error?.Content != null)
                        {
                            Logger.GravarLog(null, $"Erro na resposta da API: {apiResponse.Error?.Content}", true);
                        }
                        attemptCount = 0;
                        return new List<Grupo>();
                    }

                } while (currentPage <= apiResponse.Content.LastPage);

                // Reached after the break; if the loop ends through its while condition instead,
                // result is still the empty list.
                return result;
            }
            catch (ApiException ex)
            {
                // Each retry calls this method again with the page size; a single-page read retries
                // its page and a full read starts again from the first page. After
                // maxAttempts failures the exception is logged and rethrown.
                if (attemptCount == maxAttempts)
                {
                    Logger.GravarLog(ex, $"Erro ao obter grupos após {maxAttempts} tentativas.", true);
                    attemptCount = 0;
                    // The rethrow happens inside the catch of each awaiting caller frame, so it
                    // propagates out through all the recursive calls.
                    throw;
                }
                else
                {
                    // Example: the first failure sets the count to 1 and retries; after three
                    // failed retries the count is 3, so the fourth failure rethrows, giving at
                    // most four calls.
                    attemptCount++;
                    Logger.GravarLog(null, $"{endpoint}\nSem resposta, tentativa {attemptCount} de {maxAttempts}... Página atual {currentPage}.", true);
                    return await GetGroupsAsync(pageIsInformed ? currentPage : page, currentPerPage, nome);
                }
            }
            catch (Exception ex)
            {
                // Handles every other exception, including conversion failures, the same way, and
                // shares the one counter with the branch above.
                if (attemptCount == maxAttempts)
                {
                    Logger.GravarLog(ex, $"Erro ao obter grupos após {maxAttempts} tentativas.", true);
                    attemptCount = 0;
                    throw;
                }
                else
                {
                    attemptCount++;
                    Logger.GravarLog(null, $"{endpoint}\nSem resposta, tentativa {attemptCount} de {maxAttempts}... Página atual {currentPage}.", true);
                    return await GetGroupsAsync(pageIsInformed ? currentPage : page, currentPerPage, nome);
                }
            }
        }

        /// <summary>
        /// GetAwaiter().GetResult() rethrows the final exception itself rather than wrapped in an
        /// AggregateException.
        /// </summary>
        public List<Grupo> GetGroups(int? page = null, int? per_page = null, string nome = null)
        {
            return GetGroupsAsync(page, per_page, nome).GetAwaiter().GetResult();
        }
    }
}
