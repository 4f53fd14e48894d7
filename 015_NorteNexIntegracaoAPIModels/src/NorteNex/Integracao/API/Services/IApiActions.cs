namespace NorteNex.Integracao.API.Services
{
    using NorteNex.Integracao.API.Models;
    using NorteNex.Integracao.API.Models.Enums;

    /// <summary>
    /// Ações disponíveis na API; T é o tipo para o qual o JSON da resposta é convertido
    /// </summary>
    public interface IApiActions
    {
        ApiReturn<T> GetOrdersEvents<T>();
        ApiReturn<T> SetOrderEventReceived<T>(string eventId);
        ApiReturn<T> GetOrder<T>(string orderId);
        ApiReturn<T> SetOrderStatus<T>(string orderId, OrderStatus status, string cancellationReason = "");
        ApiReturn<T> GetMerchantStatus<T>();
        ApiReturn<T> SetMerchantStatus<T>(Availability status);
        ApiReturn<T> GetCategories<T>(bool includeProducts = false);
        ApiReturn<T> SetCategoryAvailability<T>(string categoryId, Availability availability);
        ApiReturn<T> GetProducts<T>();
        ApiReturn<T> GetProduct<T>(string productId);
        ApiReturn<T> GetProductVariations<T>(string productId);
        ApiReturn<T> SetProductAvailability<T>(string productId, Availability availability);
    }
}
