/*
 * Provider that reaches the store services through the shared DorvoTiaClient.Instance, so every
 * provider and manager works on one configuration and one authentication.
 */
using System;
using DorvoTia.Lib.Services;

namespace DorvoTia.Lib.Core.ApiProviders
{
    public class BriveVoProvider : IApiProvider
    {
        private readonly DorvoTiaClient _client;
        private bool _disposed;

        public BriveVoProvider()
        {
            _client = DorvoTiaClient.Instance;
        }

        /// <summary>
        /// Goes to the shared client, which returns without change once it is initialised. A second
        /// provider therefore cannot change settings this way; UpdateConfiguration replaces only
        /// the settings.
        /// </summary>
        public void Initialize(string config, int timeoutSeconds = 30)
        {
            _client.Initialize(config, timeoutSeconds);
        }

        public void UpdateConfiguration(string config)
        {
            _client.UpdateConfiguration(config);
        }

        /// <summary>
        /// Each read builds a new service object. It returns null when the shared client is not
        /// initialised or building fails.
        /// </summary>
        public CustomerService? Customers => _client.GetCustomerService();
        public CustumerContactService? CustomerContacts => _client.GetCustomerContactService();
        public CustomerFinancialDetailService? CustomerFinancials => _client.GetCustomerFinancialDetailService();
        public ProductService? Products => _client.GetProductService();
        public VinculoFiscalService? VinculosFiscais => _client.GetVinculosFiscaisService();
        public EmpresaConfiguracaoChaveService? EmpresaConfiguracoes => _client.GetEmpresaConfiguracaoChaveService();

        public EmployeeService? Employees => _client.GetEmployeeService();

        public GroupService? Groups => _client.GetGroupService();

        public RestaurantService? Restaurants => _client.GetRestaurantService();

        public OrderService? Orders => _client.GetOrderService();

        public void Dispose()
        {
            // Only marks this object as disposed; the shared client stays initialised for the
            // others.
            if (_disposed) return;
            _disposed = true;
            GC.SuppressFinalize(this);
        }
    }
}
