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
    /// <summary>
    /// Downloads the staff page by page (all pages unless a page is given) and converts them to
    /// sellers; the date_sync of the last page is the next sync point.
    /// </summary>
    public class EmployeeService : IEmployeeService
    {
        private readonly IEmployeeApi _employeeApi;
        private long _latestTimestamp;
        private int attemptCount;
        private readonly int maxAttempts = 3;

        public EmployeeService(IEmployeeApi employeeApi)
        {
            _employeeApi = employeeApi;
        }

        public async Task<List<Vendedor>> GetEmployeesAsync(int? page = null, int? per_page = null, string nome = null, string ultima_sincronizacao = null)
        {
            var funcionarios = new List<Vendedor>();
            bool pageIsInformed = page.HasValue && page.Value > 0;
            int currentPage = page.GetValueOrDefault(1);
            int currentPerPage = per_page.GetValueOrDefault(500);
            string endpoint = Util.GetEndpointFromInterface<IEmployeeApi>("getEmployees");

            try
            {
                ApiResponse<ResponseModel<Vendedor>> response;
                do
                {
                    response = await _employeeApi.getEmployees(currentPage, currentPerPage, nome, ultima_sincronizacao).ConfigureAwait(false);

                    if (response.IsSuccessStatusCode && response.Content?.Data != null)
                    {
                        funcionarios.AddRange(response.Content.Data.Select(EmployeeConversion.ConvertModel));
                    }
                    else
                    {
                        if (response.Error?.Content != null)
                            Logger.GravarLog(null, $"Erro na resposta da API: {response.Error?.Content}", true);
                        attemptCount = 0;
                        return new List<Vendedor>();
                    }

                    if (response.Content.LastPage != 1 && response.Content.NextPageUrl != null && !pageIsInformed)
                        currentPage++;
                    else
                        break;
                } while (currentPage <= response.Content.LastPage);

                _latestTimestamp = response.Content.DateSync;
                attemptCount = 0;
                return funcionarios;
            }
            catch (Exception ex)
            {
                if (attemptCount == maxAttempts)
                {
                    Logger.GravarLog(ex, $"Erro ao obter funcionários após {maxAttempts} tentativas.", true);
                    attemptCount = 0;
                    return new List<Vendedor>();
                }

                attemptCount++;
                Logger.GravarLog(null, $"{endpoint}\nSem resposta, tentativa {attemptCount} de {maxAttempts}... Página atual {currentPage}.", true);
                return await GetEmployeesAsync(page, per_page, nome, ultima_sincronizacao);
            }
        }

        /// <summary>
        /// Blocking wrapper: timestamp (empty for all) is sent as ultima_sincronizacao and comes back
        /// as the API's date_sync.
        /// </summary>
        public List<Vendedor> GetEmployees(ref string timestamp, int? page = null, int? per_page = null, string nome = null)
        {
            _latestTimestamp = 0;
            var funcionarios = GetEmployeesAsync(page, per_page, nome, string.IsNullOrEmpty(timestamp) ? null : timestamp).GetAwaiter().GetResult();
            if (_latestTimestamp > 0)
                timestamp = _latestTimestamp.ToString();
            return funcionarios;
        }
    }
}
