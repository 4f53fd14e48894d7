/*
 * Reads customer phone contacts page by page from the remote API and returns each record passed
 * through CustomerContactsConversion.ConvertModel. Any exception triggers a retry that calls
 * GetCustomersContactsAsync again from the current page. The collected list, the page and the
 * attempt counter are instance fields, so the retry continues the same read. GetCustomersContacts
 * is the blocking wrapper around it.
 */
using Refit;
using Mireria.DataManager.Modelo;
using DorvoTia.Lib.ApiClients;
using DorvoTia.Lib.Helpers.Conversions;
using DorvoTia.Lib.Interfaces;
using DorvoTia.Lib.Log;
using DorvoTia.Lib.Models;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;

namespace DorvoTia.Lib.Services
{
    public class CustumerContactService : ICustumerContactService
    {
        private readonly ICustomerContactsApi _customerContactsApi;
        /// <summary>
        /// Raw records of the current read. The list is cleared only when a call starts with
        /// attemptCount at 0, and retries append to it.
        /// </summary>
        private List<ClienteFone> allCustomersContacts = new List<ClienteFone>();
        private int _latestTimestamp;
        private int attemptCount;
        /// <summary>
        /// Three retries are allowed after the first failure, so a page is requested at most four
        /// times in a row before an empty list comes back.
        /// </summary>
        private int maxAttempts = 3;
        private int currentPage;
        private int currentPerPage;
        private bool pageIsInformed;
        public CustumerContactService(ICustomerContactsApi customerContactsApi)
        {
            _customerContactsApi = customerContactsApi;
        }
        public async Task<List<ClienteFone>> GetCustomersContactsAsync(int? page = null, int? per_page = null)
        {
            try
            {
                currentPage = page.GetValueOrDefault(1);
                currentPerPage = per_page.GetValueOrDefault(500);

                if (attemptCount == 0)
                {
                    // Only a positive page limits the read to one page. A null page starts at 1, a
                    // page of 0 starts at 0, and both walk on through the later pages.
                    pageIsInformed = page != null && page > 0;
                    allCustomersContacts.Clear();
                }

                ApiResponse<ResponseModel<ClienteFone>> response;
                do
                {
                    // Faz a requisição para obter os dados
                    response = await _customerContactsApi.GetCustomersContactsAsync(currentPage, currentPerPage).ConfigureAwait(false);

                    // Verifique se a requisição foi bem-sucedida
                    if (response.IsSuccessStatusCode && (response.Content?.Data != null))
                    {

                        // Adiciona os produtos da página atual à lista total
                        allCustomersContacts.AddRange(response.Content.Data);
                        // Reset after each good page, so the limit counts failures in a row.
                        attemptCount = 0;
                    }
                    else
                    {
                        Console.WriteLine($"Erro na resposta: {response.Error}");
                        attemptCount = 0;
                        // A failed status or missing data discards the pages already collected and
                        // returns empty without a retry. This branch writes to the console, not to
                        // the log.
                        return new List<ClienteFone>();
                    }

                    // Verifica se há mais páginas
                    if (response.Content.LastPage != 1 && response.Content.NextPageUrl != null)
                    {
                        int lastPage = response.Content.LastPage;
                        if (pageIsInformed)
                        {
                            break;
                        }
                        // Advances only while the server reports more than one page and gives a
                        // next-page link. The while test stops once currentPage passes LastPage.
                        currentPage++;
                    }
                    else
                    {
                        break;
                    }
                } while (currentPage <= response.Content.LastPage); // Continuará até que todas as páginas sejam consultadas
                _latestTimestamp = response.Content.DateSync;

                List<ClienteFone> contatosConvertidos = new List<ClienteFone>();
                if (allCustomersContacts.Count() > 0)
                {
                    foreach (var contact in allCustomersContacts)
                    {
                        // Each record is converted into a new list. The collected list is left for
                        // the next fresh call to clear.
                        contatosConvertidos.Add(CustomerContactsConversion.ConvertModel(contact));
                    }
                }

                return contatosConvertidos;
            }
            catch (Exception ex)
            {
                if (attemptCount == maxAttempts)
                {
                    Logger.GravarLog(ex, ex.Message ?? "", true);
                    attemptCount = 0;
                    return new List<ClienteFone>();
                }
                else
                {
                    attemptCount++;
                    Logger.GravarLog(null, $"Sem resposta ou Token expirado, tentativa {attemptCount} de {maxAttempts}... Página atual {currentPage}.", true);
                    // Passing currentPage as page resumes at the page that failed. Because
                    // attemptCount is now nonzero, the list and pageIsInformed carry over.
                    return await GetCustomersContactsAsync(currentPage, currentPerPage);
                }
            }
        }

        /// <summary>
        /// Blocks the caller until the read finishes. Failures handled inside the async method come
        /// back as an empty list.
        /// </summary>
        public List<ClienteFone> GetCustomersContacts(int? page = null, int? per_page = null)
        {
            // Chama o método assíncrono e bloqueia até que ele termine e obtém o resultado
            return GetCustomersContactsAsync(page, per_page).GetAwaiter().GetResult();
        }
    }
}
