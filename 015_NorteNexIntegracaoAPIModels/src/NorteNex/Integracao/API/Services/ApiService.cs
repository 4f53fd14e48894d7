namespace NorteNex.Integracao.API.Services
{
    using NorteNex.Integracao.API.Models;
    using NorteNex.Integracao.API.Models.Enums;
    using Newtonsoft.Json;
    using RestSharp;
    using System;
    using System.Linq;
    using System.Net;
    using System.Threading;

    /// <summary>
    /// Classe responsável por realizar as requisições a API
    /// </summary>
    internal class ApiService : IApiActions
    {
        private const string ApplicationJsonType = "application/json";        
        internal static string BaseUrlHomo { get; set; } = "https://dev-api.store.example";
        internal static string BaseUrlProd { get; set; } = "https://api.store.example";

        /// <summary>
        /// These fields are static, so every ApiService instance shares one URL, token, merchant id
        /// and config. The most recently constructed instance decides the environment and the
        /// credentials for all of them.
        /// </summary>
        private static string BaseUrl;
        private static string Token;
        private static string MerchantId;
        private static ApiConfig _apiConfig;

        public ApiService()
        {
            SetSSL();
        }

        /// <summary>
        /// Construtor default da classe ApiService
        /// </summary>
        /// <param name="apiConfig">Dados de acesso e configurações iniciais para comunicação com a API</param>
        public ApiService(ApiConfig apiConfig)
        {            
            _apiConfig = apiConfig;
            // Any environment other than Release goes to the homologation URL.
            if (apiConfig.Environment == Models.Enums.Environment.Release)
            {
                BaseUrl = BaseUrlProd;
            }
            else
            {                
                BaseUrl = BaseUrlHomo;
            }
            SetSSL();            
        }

        private void SetSSL()
        {
            // With None, the process-wide protocol setting is left as it is. Otherwise the enum
            // value is cast straight to SecurityProtocolType, so its numeric values must match
            // that type. The change applies to the whole AppDomain, not just this client.
            if (_apiConfig != null && _apiConfig.TlsProtocol != TlsProtocol.None)
            {
                ServicePointManager.SecurityProtocol = (SecurityProtocolType)_apiConfig.TlsProtocol;
            }
        }

        #region métodos de comunicação com endpoint

        /// <summary>
        /// Método para buscar eventos
        /// </summary>
        /// <returns>Retorna uma lista de eventos disponíveis </returns>
        public ApiReturn<T> GetOrdersEvents<T>()
        {
            return Request<T>("orders/events/polling", HttpStatusCode.OK);
        }

        /// <summary>
        /// Método para marcar evento como recíbido
        /// </summary>
        /// <param name="eventId">Id do evento que foi recíbido</param>
        /// <returns>Retorna se o evento foi marcado como recíbido</returns>
        public ApiReturn<T> SetOrderEventReceived<T>(string eventId)
        {
            return Request<T>(Method.PATCH, $"orders/events/received/{eventId}", HttpStatusCode.NoContent);
        }

        /// <summary>
        /// Método para consultar um pędido
        /// </summary>
        /// <param name="orderId">Id do pędido que deseja consultar</param>
        /// <returns>Retorna os dados do pędido solicitado</returns>
        public ApiReturn<T> GetOrder<T>(string orderId)
        {
            return Request<T>($"orders/{orderId}", HttpStatusCode.OK);
        }

        /// <summary>
        /// Método para alterar status de um pędido
        /// </summary>
        /// <param name="orderId">Id do pędido para alterar status</param>
        /// <param name="status">Status para qual deseja alterar</param>
        /// <param name="cancellationReason">motivo do cancelamento caso esteja cancelando o pędido. Quando não for confirmar um cancelamento informar "none"</param>
        /// <returns>Retorna se o status foi alterado</returns>
        public ApiReturn<T> SetOrderStatus<T>(string orderId, OrderStatus status, string cancellationReason = "")
        {
            // Only a cancellation adds the query string. The reason is inserted as given, and with
            // the default "" an empty cancellationReason parameter is still sent.
            string cancellarionParam = (status is OrderStatus.CANCELED ? $"?cancellationOrigin=MERCHANT&cancellationReason={cancellationReason}" : "");
            // The enum's name becomes the path segment, so renaming an OrderStatus member changes
            // the URL.
            return Request<T>(Method.PATCH, $"orders/{orderId}/status/{status}{cancellarionParam}", HttpStatusCode.NoContent);
        }

        /// <summary>
        /// Método para consultar o status do app de pęddios
        /// </summary>
        /// <returns>Retorna o status do app de pędidos</returns>
        public ApiReturn<T> GetMerchantStatus<T>()
        {
            // Before the first sign-in MerchantId is empty, so the literal placeholder is sent on.
            // Request swaps it for the real id right after it signs in.
            string MerchantIdParam = (string.IsNullOrEmpty(MerchantId) ? "{merchantId}" : MerchantId);
            return Request<T>($"merchants/{MerchantIdParam}/status", HttpStatusCode.OK);
        }

        /// <summary>
        /// Método para alterar o status do app de pędidos
        /// </summary>
        /// <param name="status">Status para o qual deseja alterar</param>
        /// <returns>Retorna se o status foi alterado</returns>
        public ApiReturn<T> SetMerchantStatus<T>(Availability status)
        {
            string MerchantIdParam = (string.IsNullOrEmpty(MerchantId) ? "{merchantId}" : MerchantId);
            return Request<T>(Method.PATCH, $"merchants/{MerchantIdParam}/status/{status}", HttpStatusCode.NoContent);
        }

        /// <summary>
        /// Método para consultar as categorias e opcionalmente os produtos
        /// </summary>
        /// <param name="includeProducts">Flag para consultar ou não os produtos</param>
        /// <returns>Retorna as categorias e produtos do app de pędidos</returns>
        public ApiReturn<T> GetCategories<T>(bool includeProducts = false)
        {
            string includeProductsParma = (includeProducts ? $"?includeProducts=true" : "");
            return Request<T>($"categories{includeProductsParma}", HttpStatusCode.OK);
        }

        /// <summary>
        /// Método para alterar a disponibilidade de uma categoria
        /// </summary>
        /// <param name="categoryId">Id da categoria que vai alterar disponibilidade</param>
        /// <param name="availability">Disponibilidade para a qual deseja alterar</param>
        /// <returns>Retorna se o status foi alterado</returns>
        public ApiReturn<T> SetCategoryAvailability<T>(string categoryId, Availability availability)
        {
            return Request<T>(Method.PATCH, $"categories/{categoryId}/availability/{availability}", HttpStatusCode.NoContent);
        }

        /// <summary>
        /// Método para consultar os produtos
        /// </summary>        
        /// <returns>Retorna as categorias e produtos do app de pędidos</returns>
        public ApiReturn<T> GetProducts<T>()
        {
            return Request<T>("products", HttpStatusCode.OK);
        }

        /// <summary>
        /// Método para consultar um produto por meio do id do produto
        /// </summary>
        /// <param name="productId">Id do produto que deseja consultar</param>
        /// <returns>Retorna as informações do produto</returns>
        public ApiReturn<T> GetProduct<T>(string productId)
        {
            return Request<T>($"products/{productId}", HttpStatusCode.OK);
        }

        /// <summary>
        /// Método para consultar as variações de um produto por meio do Id do produto
        /// </summary>
        /// <param name="productId">Id do produto que deseja consultar variações</param>
        /// <returns>Retorna as informações das variações do produto</returns>
        public ApiReturn<T> GetProductVariations<T>(string productId)
        {
            return Request<T>($"products/{productId}/variations", HttpStatusCode.OK);
        }

        /// <summary>
        /// Método para alterar a disponibilidade de um produto
        /// </summary>
        /// <param name="productId">Id do produto que vai alterar disponibilidade</param>
        /// <param name="availability">Disponibilidade para a qual deseja alterar</param>
        /// <returns>retorna se o status foi alterado</returns>
        public ApiReturn<T> SetProductAvailability<T>(string productId, Availability availability)
        {
            return Request<T>(Method.PATCH, $"products/{productId}/availability/{availability}", HttpStatusCode.NoContent);
        }

        #endregion métodos de comunicação com endpoint

        #region métodos de apoio

        /// <summary>
        /// This runs right after GetToken. The merchant id comes from the signed-in user's Id. A
        /// role other than MERCHANT is reported as 401 and clears both token and id, so the next
        /// Request signs in again.
        /// </summary>
        private ApiReturn<UserLoggedIn> GetUserLoggedIn()
        {
            ApiReturn<UserLoggedIn> apiReturnUser = Request<UserLoggedIn>("auth/user", HttpStatusCode.OK);
            if (apiReturnUser.Sucess)
            {
                UserLoggedIn user = apiReturnUser.Data;
                MerchantId = user.Id;
                if (user.Role != "MERCHANT")
                {
                    apiReturnUser.Sucess = false;
                    apiReturnUser.Code = "401";
                    apiReturnUser.Message = "Unauthorized - For integration the role must be a MERCHANT";
                    MerchantId = "";
                    Token = "";
                }
            }
            return apiReturnUser;
        }

        /// <summary>
        /// This posts the credentials without a bearer header. On 200 the token is stored
        /// statically for every later request. A 200 with an empty body counts as success but
        /// leaves Token unchanged.
        /// </summary>
        private ApiReturn<ApiToken> GetToken()
        {
            ApiReturn<ApiToken> apiReturnToken = new ApiReturn<ApiToken>();
            var client = new RestClient(BaseUrl + "/auth/token");
            var body = JsonConvert.SerializeObject(new { username = _apiConfig.Username, password = _apiConfig.Password });
            var request = new RestRequest(Method.POST);
            request.AddParameter(ApplicationJsonType, body, ParameterType.RequestBody);
            IRestResponse response = client.Execute(request);
            apiReturnToken.Code = ((int)response.StatusCode).ToString();
            apiReturnToken.Message = $"{apiReturnToken.Code} - {response.StatusDescription}";
            apiReturnToken.Content = response.Content;
            if (response.ResponseStatus == ResponseStatus.Completed && response.StatusCode == HttpStatusCode.OK)
            {
                apiReturnToken.Sucess = true;
                if (!string.IsNullOrEmpty(apiReturnToken.Content))
                {
                    ApiToken apiToken = JsonConvert.DeserializeObject<ApiToken>(apiReturnToken.Content);
                    apiReturnToken.Data = apiToken;
                    Token = apiToken.Token;
                }
                return apiReturnToken;
            }
            else
            {
                if (!string.IsNullOrEmpty(apiReturnToken.Content))
                {
                    var msgErro = apiReturnToken.GetErro();
                    if (!string.IsNullOrEmpty(msgErro))
                    {
                        apiReturnToken.Message += $"\n -{msgErro}";
                    }
                }
                // A transport error message replaces the status-based message entirely.
                if (!string.IsNullOrEmpty(response.ErrorMessage))
                {
                    apiReturnToken.Message = response.ErrorMessage;
                }
                return apiReturnToken;
            }
        }

        /// <summary>
        /// This is a GET with the given expected status.
        /// </summary>
        public ApiReturn<T> Request<T>(string resource, HttpStatusCode statusSucess = HttpStatusCode.OK)
        {
            return Request<T>(Method.GET, resource, statusSucess);
        }

        /// <summary>
        /// This variant sends no body.
        /// </summary>
        public ApiReturn<T> Request<T>(Method method, string resource, HttpStatusCode statusSucess = HttpStatusCode.OK)
        {
            return Request<T>(method, resource, statusSucess, null);
        }

        /// <summary>
        /// This loop repeats only when the server reports an expired token. Any other failure, or a
        /// success, ends it after one pass.
        /// </summary>
        public ApiReturn<T> Request<T>(Method method, string resource, HttpStatusCode statusSucess, object body)
        {            
            ApiReturn<T> apiReturn = new ApiReturn<T>();
            ApiReturn<ApiToken> apiReturnToken;
            ApiReturn<UserLoggedIn> apiReturnUser;
            var retryExecute = true;
            IRestResponse responseMessage = null;
            while (retryExecute)
            {
                // Sign-in is lazy. GetUserLoggedIn calls back into Request, and because Token is
                // set by then, that inner call skips this block.
                if (string.IsNullOrEmpty(Token))
                {
                    apiReturnToken = GetToken();
                    if (!apiReturnToken.Sucess)
                    {
                        apiReturn.Code = apiReturnToken.Code;
                        apiReturn.Message = apiReturnToken.Message;
                        apiReturn.Content = apiReturnToken.Content;
                        return apiReturn;
                    }
                    apiReturnUser = GetUserLoggedIn();
                    if (!apiReturnUser.Sucess)
                    {
                        apiReturn.Code = apiReturnUser.Code;
                        apiReturn.Message = apiReturnUser.Message;
                        apiReturn.Content = apiReturnUser.Content;
                        return apiReturn;
                    }
                    // The placeholder is replaced only in a pass that just signed in.
                    resource = resource.Replace("{merchantId}", MerchantId);
                }
                var client = new RestClient($"{BaseUrl}/{resource}");
                var request = new RestRequest(method);
                request.AddHeader("Authorization", $"Bearer {Token}");
                if (body != null)
                {
                    request.AddParameter(ApplicationJsonType, JsonConvert.SerializeObject(body), ParameterType.RequestBody);
                }
                responseMessage = client.Execute(request);
                apiReturn.Code = ((int)responseMessage.StatusCode).ToString();
                apiReturn.Message = $"{apiReturn.Code} - {responseMessage.StatusDescription}";
                apiReturn.Content = responseMessage.Content;
                // Success needs the exact expected status. For example, a PATCH that expects 204
                // is treated as a failure if the server answers 200.
                if (responseMessage.ResponseStatus == ResponseStatus.Completed && responseMessage.StatusCode == statusSucess)
                {
                    apiReturn.Sucess = true;
                    // An empty body, as with 204, leaves Data at default(T).
                    if (!string.IsNullOrEmpty(apiReturn.Content))
                    {
                        apiReturn.Data = JsonConvert.DeserializeObject<T>(apiReturn.Content);
                    }
                    return apiReturn;
                }
                else
                {
                    if (MessageTokenExpired(responseMessage))
                    {
                        // Clearing the token makes the next pass sign in again, after a 500 ms
                        // pause. This repeats as long as the server keeps reporting expiry.
                        Token = "";
                        Thread.Sleep(500);
                    }
                    else
                    {
                        retryExecute = false;
                    }
                }
            }
            if (!string.IsNullOrEmpty(apiReturn.Content))
            {
                var msgErro = apiReturn.GetErro();
                if (!string.IsNullOrEmpty(msgErro))
                {
                    apiReturn.Message += $"\n -{msgErro}";
                }
            }
            // responseMessage is never null here, because the loop always executes at least once
            // before reaching this point.
            if (!string.IsNullOrEmpty(responseMessage.ErrorMessage))
            {
                apiReturn.Message = responseMessage.ErrorMessage;
            }
            return apiReturn;
        }

        /// <summary>
        /// Only a 401 whose WWW-Authenticate header contains "token expired" (case-sensitive)
        /// counts. Any other 401 is returned without a retry.
        /// </summary>
        private bool MessageTokenExpired(IRestResponse responseMessage)
        {
            var authenticate = responseMessage.Headers.Where(e => e.Name == "WWW-Authenticate").FirstOrDefault();
            if (responseMessage.StatusCode == HttpStatusCode.Unauthorized && (authenticate != null && authenticate.Value.ToString().Contains("token expired")))
            {
                return true;
            }
            return false;
        }

        #endregion métodos de apoio
    }
}
