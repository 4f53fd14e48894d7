/*
 * Reads customers page by page from the remote API, either the full listing filtered by the given
 * fields or the changes since a timestamp, and returns each one passed through
 * CustomerConversion.ConvertModel. GetCustomers is the blocking entry point: it parses the
 * caller's timestamp text, runs GetCustomersAsync, and writes the server's DateSync back into its
 * ref argument. A failed attempt retries by calling GetCustomersAsync again from the current page.
 * The collected list, the page and the attempt counter are instance fields, so the retry continues
 * the same read, and calls on one instance share that state.
 */
using Refit;
using Mireria.DataManager.Modelo;
using DorvoTia.Lib.ApiClients;
using DorvoTia.Lib.Helpers.Conversions;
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
    public class CustomerService : ICustumerService
    {
        private readonly ICustomerApi _customerApi;
        /// <summary>
        /// Raw pages gathered by the current read. It is cleared only when a call starts with
        /// attemptCount at 0, so a retry keeps the pages already read.
        /// </summary>
        private List<Cliente> allCustomers = new List<Cliente>();
        private long _latestTimestamp;
        /// <summary>
        /// Counts failed tries in a row for the current read, and 0 marks a fresh call. Each
        /// successful page sets it back to 0.
        /// </summary>
        private int attemptCount;
        /// <summary>
        /// Sets the retries allowed after a first failure. The count goes 1, 2, 3, and the fourth
        /// failure in a row gives up, so one page gets at most four requests.
        /// </summary>
        private int maxAttempts = 3;
        private int currentPage;
        private int currentPerPage;
        /// <summary>
        /// Set only on a fresh call. Retries keep it because they pass currentPage back in as page.
        /// </summary>
        private bool pageIsInformed;
        public CustomerService(ICustomerApi customerApi)
        {
            _customerApi = customerApi;
        }
        public async Task<List<Cliente>> GetCustomersAsync(int? page = null, int? per_page = null, long? timestamp = null, string nome = null, string id = null, string cpf_cnpj = null, string funcionario_id = null, string ultima_sincronizacao = null)
        {
            if (attemptCount == 0)
            {
                allCustomers.Clear();
                // This is true whenever page has a value. When true, the loop stops after the
                // first page it reads.
                pageIsInformed = page != null || page > 0;
            }

            currentPage = page.GetValueOrDefault(1);
            currentPerPage = per_page.GetValueOrDefault(500);
            // Used only in retry log lines. GetCustomers always passes a number, so the full
            // listing is named here, and requested below, exactly when that number is 0.
            string endpoint = Util.GetEndpointFromInterface<ICustomerApi>(timestamp == 0 ? "GetCustomersAsync" : "GetCustomersByTimestampAsync");
            try
            {
                ApiResponse<ResponseModel<Cliente>> response;
                do
                {
                    // Faz a requisição para obter os dados
                    if (timestamp != 0)
                    {
                        response = await _customerApi.GetCustomersByTimestampAsync(timestamp, currentPage, currentPerPage).ConfigureAwait(false);
                    }
                    else
                    {
                        response = await _customerApi.GetCustomersAsync(currentPage, currentPerPage, nome, id, cpf_cnpj, funcionario_id, ultima_sincronizacao).ConfigureAwait(false);
                    }
                    // Verifique se a requisição foi bem-sucedida
                    if (response.IsSuccessStatusCode && (response.Content?.Data != null))
                    {

                        // Adiciona os produtos da página atual à lista total
                        allCustomers.AddRange(response.Content.Data);
                        // Resetting after each good page makes maxAttempts a limit on failures in
                        // a row, not on the whole read.
                        attemptCount = 0;
                    }
                    else
                    {
                        Logger.GravarLog(null, $"Erro na resposta: {response.Error}", true);
                        attemptCount = 0;
                        // A failed status or a missing body drops any pages already collected and
                        // returns an empty list without retrying.
                        return new List<Cliente>();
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
                // Stores the DateSync of the last page read, which GetCustomers hands back for the
                // next incremental read. Error returns skip this, so the value passed in stays.
                _latestTimestamp = response.Content.DateSync;

                List<Cliente> clientesConvertidos = new List<Cliente>();
                if (allCustomers.Count() > 0)
                {
                    foreach (var customer in allCustomers)
                    {
                        clientesConvertidos.Add(CustomerConversion.ConvertModel(customer));
                    }
                }
                return clientesConvertidos;
            }
            catch (TaskCanceledException ex)
            {
                if (attemptCount == maxAttempts)
                {
                    Logger.GravarLog(ex, ex.Message ?? "", true);
                    attemptCount = 0;
                    return new List<Cliente>();
                }
                else
                {
                    attemptCount++;
                    Logger.GravarLog(null, $"{endpoint}\nSem resposta, tentativa {attemptCount} de {maxAttempts}... Página atual {currentPage}.", true);
                    // Passing currentPage as page resumes at the page that failed. Because
                    // attemptCount is now nonzero, the collected list and pageIsInformed carry
                    // over.
                    return await GetCustomersAsync(currentPage, currentPerPage, timestamp, nome, id, cpf_cnpj, funcionario_id, ultima_sincronizacao);
                }
            }
            catch (Exception ex)
            {
                if (attemptCount == maxAttempts)
                {
                    Logger.GravarLog(ex, ex.Message ?? "", true);
                    attemptCount = 0;
                    return new List<Cliente>();
                }
                else
                {
                    attemptCount++;
                    Logger.GravarLog(null, $"{endpoint}\nSem resposta, tentativa {attemptCount} de {maxAttempts}... Página atual {currentPage}.", true);
                    // Any other exception takes the same retry path as a cancelled request.
                    return await GetCustomersAsync(currentPage, currentPerPage, timestamp, nome, id, cpf_cnpj, funcionario_id, ultima_sincronizacao);
                }
            }
        }

        public List<Cliente> GetCustomers(ref string timestamp, int? page = null, int? per_page = null, string nome = null, string id = null, string cpf_cnpj = null, string funcionario_id = null, string ultima_sincronizacao = null)
        {
            try
            {
                // Text that is not an int, including numbers beyond the int range, gives 0. A
                // value of 0 selects the full listing instead of the timestamp query.
                if (int.TryParse(timestamp, out int result))
                    _latestTimestamp = int.Parse(timestamp);
                else
                    _latestTimestamp = 0;

                // Chama o método assíncrono e bloqueia até que ele termine e obtém o resultado
                List<Cliente> clientes = GetCustomersAsync(page, per_page, _latestTimestamp, nome, id, cpf_cnpj, funcionario_id, ultima_sincronizacao).GetAwaiter().GetResult();
                // Holds the server's DateSync after a completed read. If the read ended in an
                // error response or gave up, it still holds the parsed input.
                timestamp = _latestTimestamp.ToString();
                return clientes;
            }
            catch (Exception ex)
            {
                // Anything that escapes the blocking call ends here as an empty list, and
                // timestamp keeps its input value.
                Logger.GravarLog(ex, ex.Message, true);
                return new List<Cliente>();
            }
        }

    }
}
