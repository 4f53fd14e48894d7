using System;
using System.Collections.Generic;
using System.Net.Http;
using System.Threading.Tasks;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using Refit;
using DorvoTia.Lib.ApiClients;
using DorvoTia.Lib.Configurations;
using DorvoTia.Lib.Helpers;
using DorvoTia.Lib.Log;
using DorvoTia.Lib.Services;
#if STACKOVERFLOW_TESTE
using DorvoTia.Lib.Tests;
#endif

namespace DorvoTia.Lib.Core
{
    /// <summary>
    /// Process-wide singleton; every manager and provider shares its configuration, authentication
    /// and initialised state.
    /// </summary>
    public sealed class DorvoTiaClient
    {
        /// <summary>
        /// Static so SetToken can be called before the instance exists; Initialize uses it only
        /// when no token is passed in.
        /// </summary>
        private static string _accessToken = string.Empty;

        private AuthService _authService;
        private ApiConfiguration _config;
        private bool _isInitialized;
        private TimeSpan _timeout;

        private static Lazy<DorvoTiaClient> _instance =
            new Lazy<DorvoTiaClient>(() =>
                new DorvoTiaClient());

        public static DorvoTiaClient Instance
        {
            get
            {
                return _instance.Value;
            }
        }

        public void Initialize(string jsonConfig, int? timeoutSeconds = null, string? accessToken = null)
        {
            timeoutSeconds = timeoutSeconds ?? 30;
            accessToken = accessToken ?? _accessToken;
            try
            {
                // Once initialised, later calls return without reading jsonConfig or the timeout,
                // so changing settings needs UpdateConfiguration instead.
                if (_isInitialized) return;

                // An empty jsonConfig keeps any previous _config, which may still be null at this
                // point.
                if (!string.IsNullOrEmpty(jsonConfig)) _config = ApiConfiguration.LoadFromJson(jsonConfig);
                _timeout = TimeSpan.FromSeconds(Convert.ToDouble(timeoutSeconds));
                _authService = new AuthService(_config);
                // With a token available, no authentication request is made and the token is
                // accepted as is.
                if (!string.IsNullOrEmpty(accessToken))
                {
                    _authService.SetAccessToken(accessToken);
                    _isInitialized = true;
                    return;
                }
                _authService.AuthenticateAsync().GetAwaiter().GetResult();

                if (_authService.GetAccessToken() == null) throw new Exception("Erro ao autenticar o usuário");

                _isInitialized = true;
            }
            catch (Exception exception)
            {
                Logger.GravarLog(exception);
                _isInitialized = false;
            }
        }

        /// <summary>
        /// Replaces only the settings; the existing AuthService still holds the old configuration
        /// until Setup runs.
        /// </summary>
        public void UpdateConfiguration(string jsonConfig)
        {
            try
            {
                _config = ApiConfiguration.LoadFromJson(jsonConfig);
            }
            catch (Exception exception)
            {
                Logger.GravarLog(exception);
            }
        }

        /// <summary>
        /// The jsonConfig argument is not read; it re-authenticates with whatever _config currently
        /// holds.
        /// </summary>
        public void Setup(string jsonConfig)
        {
            try
            {
                _authService = new AuthService(_config);
                _authService.AuthenticateAsync().GetAwaiter().GetResult();
                _isInitialized = true;
            }
            catch (Exception exception)
            {
                Logger.GravarLog(exception);
                _isInitialized = false;
            }
        }

        public CustomerService? GetCustomerService()
        {
            try
            {
                // EnsureInitialized logs and rethrows, so no client is built when uninitialised.
                EnsureInitialized();
                var api = RefitHelper.CreateClient<ICustomerApi>(_config.Url, _authService, _timeout);
                return new CustomerService(api);
            }
            catch (Exception exception)
            {
                Logger.GravarLog(exception);
                return null;
            }
        }

        public CustumerContactService? GetCustomerContactService()
        {
            try
            {
                EnsureInitialized();
                var api = RefitHelper.CreateClient<ICustomerContactsApi>(_config.Url, _authService, _timeout);
                return new CustumerContactService(api);
            }
            catch (Exception exception)
            {
                Logger.GravarLog(exception);
                return null;
            }
        }

        public CustomerFinancialDetailService? GetCustomerFinancialDetailService()
        {
            try
            {
                EnsureInitialized();
                var api = RefitHelper.CreateClient<ICustomerFinancialsDetailsApi>(_config.Url, _authService, _timeout);
                return new CustomerFinancialDetailService(api);
            }
            catch (Exception exception)
            {
                Logger.GravarLog(exception);
                return null;
            }
        }

        public ProductService? GetProductService()
        {
            try
            {
                EnsureInitialized();
                var api = RefitHelper.CreateClient<IProductApi>(_config.Url, _authService, _timeout);
                return new ProductService(api);
            }
            catch (Exception exception)
            {
                Logger.GravarLog(exception);
                return null;
            }
        }

        public OrderService? GetOrderService()
        {
            try
            {
                EnsureInitialized();
                var api = RefitHelper.CreateClient<IOrderApi>(_config.Url, _authService, _timeout);
                return new OrderService(api);
            }
            catch (Exception exception)
            {
                Logger.GravarLog(exception);
                return null;
            }
        }

        public VinculoFiscalService? GetVinculosFiscaisService()
        {
            try
            {
                EnsureInitialized();
                var api = RefitHelper.CreateClient<IVinculoFiscalApi>(_config.Url, _authService, _timeout);
                return new VinculoFiscalService(api);
            }
            catch (Exception exception)
            {
                Logger.GravarLog(exception);
                return null;
            }
        }

        public EmpresaConfiguracaoChaveService? GetEmpresaConfiguracaoChaveService()
        {
            try
            {
                EnsureInitialized();
                var api = RefitHelper.CreateClient<IEmpresaConfiguracaoChaveApi>(_config.Url, _authService, _timeout);
                return new EmpresaConfiguracaoChaveService(api);
            }
            catch (Exception exception)
            {
                Logger.GravarLog(exception);
                return null;
            }
        }

        public EmployeeService? GetEmployeeService()
        {
            try
            {
                EnsureInitialized();
                var api = RefitHelper.CreateClient<IEmployeeApi>(_config.Url, _authService, _timeout);
                return new EmployeeService(api);
            }
            catch (Exception exception)
            {
                Logger.GravarLog(exception);
                return null;
            }
        }

        public GroupService? GetGroupService()
        {
            try
            {
                EnsureInitialized();
                var api = RefitHelper.CreateClient<IGroupApi>(_config.Url, _authService, _timeout);
                return new GroupService(api);
            }
            catch (Exception exception)
            {
                Logger.GravarLog(exception);
                return null;
            }
        }

        public RestaurantService? GetRestaurantService()
        {
            try
            {
                EnsureInitialized();
                var api = RefitHelper.CreateClient<IRestaurantApi>(_config.Url, _authService, _timeout);
                return new RestaurantService(api);
            }
            catch (Exception exception)
            {
                Logger.GravarLog(exception);
                return null;
            }
        }

#if STACKOVERFLOW_TESTE
        // Leftover check of the HTTP setup against a public host (Tests/IStackOverflowApi.cs, out
        // of the build): built only with STACKOVERFLOW_TESTE defined.
        /// <summary>
        /// Uses its own HttpClient with gzip and deflate decompression and no authentication,
        /// separate from the store clients.
        /// </summary>
        public async Task<String?> GetStackOverflowService()
        {
            try
            {
                var httpClientHandler = new HttpClientHandler
                {
                    AutomaticDecompression = System.Net.DecompressionMethods.GZip |
                                             System.Net.DecompressionMethods.Deflate
                };

                var message = new CompressionLoggingHandler(httpClientHandler);
                var _client = new HttpClient(message);

                _client.BaseAddress = new Uri("https://api.stackexchange.com/");
                var questions = new List<Question>();
                var api = RestService.For<IStackOverflowApi>(_client, RefitHelper.CreateRefitSettings());
                var response = await api.GetQuestionsAsync().ConfigureAwait(false);
                var content = await response.Content.ReadAsStringAsync().ConfigureAwait(false);
                var apiResponse = JsonConvert.DeserializeObject<ApiResponse<JObject>>(content);

                if (apiResponse == null || apiResponse.Items == null) return null;

                foreach (var item in apiResponse.Items)
                {
                    // Converter JObject para Question
                    var question = item.ToObject<Question>();
                    questions.Add(question);
                }

                var output = new System.Text.StringBuilder();
                foreach (var q in questions)
                {
                    output.AppendLine($"Title: {q.Title}");
                    output.AppendLine($"Link: {q.Link}");
                    // A question without an owner throws here and the whole method returns null.
                    output.AppendLine($"Owner: {q.Owner.DisplayName}");
                    output.AppendLine($"Tags: {string.Join(", ", q.Tags)}");
                    output.AppendLine($"Is Answered: {q.IsAnswered}");
                    output.AppendLine();
                }

                return output.ToString();
            }
            catch (Exception exception)
            {
                Logger.GravarLog(exception);
                return null;
            }
        }
#endif

        /// <summary>
        /// Both checks log the problem and rethrow, so the caller stops before using the client.
        /// </summary>
        private void EnsureInitialized()
        {
            try
            {
                if (!_isInitialized) throw new InvalidOperationException("Client is not initialized. Call Initialize() first.");
                if (_authService == null) throw new InvalidOperationException("Client is not authenticated. Call AuthenticateAsync() first.");
            }
            catch (Exception exception)
            {
                Logger.GravarLog(exception);
                throw;
            }
        }

        /// <summary>
        /// Affects only a later Initialize call; an already initialised client keeps its current
        /// token.
        /// </summary>
        public static void SetToken(string accessToken)
        {
            _accessToken = accessToken;
        }

        public DorvoTiaClient GetInstace()
        {
            return Instance;
        }
    }
}
