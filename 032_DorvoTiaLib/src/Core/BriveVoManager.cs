/*
 * Entry point bound to the shared DorvoTiaClient.Instance, exposing the customer, product, fiscal
 * and company-setting services.
 */
using System;
using DorvoTia.Lib.Services;

namespace DorvoTia.Lib.Core
{
    public class BriveVoManager : IDisposable
    {
        private readonly DorvoTiaClient _client;
        private bool _disposed;

        private BriveVoManager()
        {
            _client = DorvoTiaClient.Instance;
        }

        /// <summary>
        /// Initialize logs failures instead of throwing, so a manager is always returned. If the
        /// client is still uninitialised afterwards, every service property returns null. A second
        /// Create with another config keeps the first settings.
        /// </summary>
        public static BriveVoManager Create(string jsonConfig, int timeoutSeconds = 30)
        {
            var manager = new BriveVoManager();
            manager._client.Initialize(jsonConfig, timeoutSeconds);
            return manager;
        }

        public CustomerService? Customers => _client.GetCustomerService();
        public CustumerContactService? CustomerContacts => _client.GetCustomerContactService();
        public CustomerFinancialDetailService? CustomerFinancials => _client.GetCustomerFinancialDetailService();
        public ProductService? Products => _client.GetProductService();
        public VinculoFiscalService? VinculosFiscais => _client.GetVinculosFiscaisService();
        public EmpresaConfiguracaoChaveService? EmpresaConfiguracoes => _client.GetEmpresaConfiguracaoChaveService();

        public void UpdateConfiguration(string jsonConfig)
        {
            _client.UpdateConfiguration(jsonConfig);
        }

        public void Dispose()
        {
            // Disposal only sets the flag and leaves the shared client untouched.
            if (_disposed) return;
            _disposed = true;
            GC.SuppressFinalize(this);
        }
    }
}
