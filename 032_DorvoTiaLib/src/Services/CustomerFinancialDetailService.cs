using Mireria.DataManager.Modelo;
using DorvoTia.Lib.ApiClients;
using DorvoTia.Lib.Helpers.Conversions;
using DorvoTia.Lib.Interfaces;
using DorvoTia.Lib.Log;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;

namespace DorvoTia.Lib.Services
{
    /// <summary>
    /// Customers' financial details (credit limit, available balance): one customer, or every
    /// page (only the given one when a page is passed). Failures are logged and give null / an
    /// empty list.
    /// </summary>
    public class CustomerFinancialDetailService : ICustumerFinancialDetailService
    {
        private readonly ICustomerFinancialsDetailsApi _api;

        public CustomerFinancialDetailService(ICustomerFinancialsDetailsApi api)
        {
            _api = api;
        }

        public async Task<Cliente> GetCustomerFinancialDetailByIdAsync(int id)
        {
            try
            {
                var response = await _api.GetCustomerFinancialDetailByIdAsync(id).ConfigureAwait(false);
                if (response.IsSuccessStatusCode && response.Content != null)
                    return CustomerConversion.ConvertModel(response.Content);
                Logger.GravarLog(null, $"Erro na resposta: {response.Error}", true);
            }
            catch (Exception ex)
            {
                Logger.GravarLog(ex, ex.Message, true);
            }
            return null;
        }

        public async Task<List<Cliente>> GetCustumerFinancialDetailAsync(int? page = null, int? per_page = null)
        {
            var clientes = new List<Cliente>();
            int currentPage = page.GetValueOrDefault(1);
            try
            {
                while (true)
                {
                    var response = await _api.GetCustumersFinancialsDetailsAsync(currentPage, per_page.GetValueOrDefault(500)).ConfigureAwait(false);
                    if (!response.IsSuccessStatusCode || response.Content?.Data == null)
                    {
                        Logger.GravarLog(null, $"Erro na resposta: {response.Error}", true);
                        return new List<Cliente>();
                    }
                    clientes.AddRange(response.Content.Data.Select(CustomerConversion.ConvertModel));
                    if (page.HasValue || response.Content.NextPageUrl == null || currentPage >= response.Content.LastPage)
                        return clientes;
                    currentPage++;
                }
            }
            catch (Exception ex)
            {
                Logger.GravarLog(ex, ex.Message, true);
                return new List<Cliente>();
            }
        }

        public Cliente GetCustomerFinancialDetailById(int id) => GetCustomerFinancialDetailByIdAsync(id).GetAwaiter().GetResult();

        public List<Cliente> GetCustumerFinancialDetail(int? page = null, int? per_page = null) => GetCustumerFinancialDetailAsync(page, per_page).GetAwaiter().GetResult();
    }
}
