namespace NorteNex.Integracao.API.Controllers
{
    using NorteNex.Integracao.API.Models;
    using NorteNex.Integracao.API.Models.Enums;
    using NorteNex.Integracao.API.Services;

    /// <summary>
    /// Face pública da integração: repassa cada ação ao ApiService (interno) criado com a configuração
    /// </summary>
    public class ApiController : IApiActions
    {
        private readonly ApiService _apiService;

        /// <summary>
        /// URLs base da API (homologação e produção); lidas quando o controller é criado
        /// </summary>
        public static string BaseUrlHomo { get => ApiService.BaseUrlHomo; set => ApiService.BaseUrlHomo = value; }
        public static string BaseUrlProd { get => ApiService.BaseUrlProd; set => ApiService.BaseUrlProd = value; }

        public ApiController(ApiConfig apiConfig)
        {
            _apiService = new ApiService(apiConfig);
        }

        public ApiReturn<T> GetOrdersEvents<T>() => _apiService.GetOrdersEvents<T>();
        public ApiReturn<T> SetOrderEventReceived<T>(string eventId) => _apiService.SetOrderEventReceived<T>(eventId);
        public ApiReturn<T> GetOrder<T>(string orderId) => _apiService.GetOrder<T>(orderId);
        public ApiReturn<T> SetOrderStatus<T>(string orderId, OrderStatus status, string cancellationReason = "") => _apiService.SetOrderStatus<T>(orderId, status, cancellationReason);
        public ApiReturn<T> GetMerchantStatus<T>() => _apiService.GetMerchantStatus<T>();
        public ApiReturn<T> SetMerchantStatus<T>(Availability status) => _apiService.SetMerchantStatus<T>(status);
        public ApiReturn<T> GetCategories<T>(bool includeProducts = false) => _apiService.GetCategories<T>(includeProducts);
        public ApiReturn<T> SetCategoryAvailability<T>(string categoryId, Availability availability) => _apiService.SetCategoryAvailability<T>(categoryId, availability);
        public ApiReturn<T> GetProducts<T>() => _apiService.GetProducts<T>();
        public ApiReturn<T> GetProduct<T>(string productId) => _apiService.GetProduct<T>(productId);
        public ApiReturn<T> GetProductVariations<T>(string productId) => _apiService.GetProductVariations<T>(productId);
        public ApiReturn<T> SetProductAvailability<T>(string productId, Availability availability) => _apiService.SetProductAvailability<T>(productId, availability);
    }
}
