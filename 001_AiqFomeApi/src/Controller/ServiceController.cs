using RestSharp;
using System;
using System.Net;
using System.Text;
using System.Threading;
using System.Threading.Tasks;
using AiqFome.Api.Enums;
using AiqFome.Api.Models;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace AiqFome.Api.Controller
{
    // ReSharper disable once ClassNeverInstantiated.Global
    public class ServiceController
    {
        /// <summary>
        /// Private constructor so the only way to build the controller is with a ConfigModel.
        /// </summary>
        private ServiceController()
        {

        }

        /// <summary>
        /// The event handlers run on the polling task's thread, not the caller's thread.
        /// </summary>
        public delegate void AutoGetNewOrdersEventHandler(ResultModel resultModel);
        public delegate void AutoGetNewOrdersCancelledEventHandler(ResultModel resultModel);

        /// <summary>
        /// Disparado quando a busca automatica de pedidos abertos retorna.
        /// </summary>
        public event AutoGetNewOrdersEventHandler AutoGetNewOrders;

        /// <summary>
        /// Disparado quando a busca automatica de pedidos cancelados retorna.
        /// </summary>
        public event AutoGetNewOrdersCancelledEventHandler AutoGetCancelledOrders;

        /// <summary>
        /// Raises the event only if something is subscribed.
        /// </summary>
        protected virtual void OnAutoGetNewOrders(ResultModel resultModel)
        {
            AutoGetNewOrders?.Invoke(resultModel);
        }

        protected virtual void OnAutoGetCancelledOrders(ResultModel resultModel)
        {
            AutoGetCancelledOrders?.Invoke(resultModel);
        }

        /// <summary>
        /// Responsavel por manter o valor do token atualizado em memoria.
        /// </summary>
        private string _token { get; set; }

        /// <summary>
        /// Responsavel por guardar o refresh token da aiq.
        /// </summary>
        private string _refreshToken { get; set; }

        /// <summary>
        /// Url base que será utilizada para chamar a api,
        /// o valor dessa propriedade vai depender do valor da propriedade _configModel.AmbienteHomologacao que altera se a api passa a bater no ambiente de teste ou de produção.
        /// </summary>
        private string _urlBase { get; set; } = "0123456789";
        public static string UrlHomologacao { get; set; } = "https://homolog-alfredo.aiqfome.com/alfredo/";
        public static string UrlProducao { get; set; } = "https://purple-box.aiqfome.com/alfredo/";

        /// <summary>
        /// Modelo base para os parametros de configuração do controle, os parametros vão ser utilizados para pegar o token, dados de loja, pedidos, itens e etc
        /// </summary>
        private ConfigModel _configModel { get; set; }

        /// <summary>
        /// Status interno para busca automatica de pedidos,
        /// sempre que for iniciada a busca automatico o valor dessa variavel será true,
        /// enquanto for true a task não será finalizada.
        /// Para parar a task é necessario chamar o metodo StopAutoGetNewOrders
        /// </summary>
        public bool BusyAutoGetNewOrders { get; private set; }
        private int _newOrdersGeneration;

        /// <summary>
        /// Status interno para busca automatica de pedidos cancelados,
        /// sempre que for iniciada a busca automatico o valor dessa variavel será true,
        /// enquanto for true a task não será finalizada.
        /// Para parar a task é necessario chamar o metodo StopAutoGetCancelledOrders
        /// </summary>
        public bool BusyAutoGetCancelledOrders { get; private set; }
        private int _cancelledOrdersGeneration;

        /// <summary>
        /// Chooses the base URL and overwrites ClientId and ClientSecret on the passed-in config
        /// object from AmbienteHomologacao. The caller's object is changed too.
        /// </summary>
        public ServiceController(ConfigModel Config)
        {
            _configModel = Config;
            if (_configModel.AmbienteHomologacao)
            {
                _configModel.ClientId = "YOUR_CLIENT_ID";
                _configModel.ClientSecret = "YOUR_HOMOLOGATION_CLIENT_SECRET";
                _urlBase = UrlHomologacao;
            }
            else
            {
                _configModel.ClientId = "YOUR_CLIENT_ID";
                _configModel.ClientSecret = "YOUR_PRODUCTION_CLIENT_SECRET";
                _urlBase = UrlProducao;
            }
        }

        #region Envio dos Ajustes necessarios para os metodos comunicarem com a api
        
        /// <summary>
        /// Obtem o token para performar na api.
        /// </summary>
        /// <returns></returns>
        public ResultModel GetToken()
        {
            var result = new ResultModel();
            // Serializes token fetches so that concurrent retries from the polling tasks and from
            // direct calls do not overwrite each other's tokens.
            lock (this)
            {
                try
                {
                    IRestResponse response = GetResponseToken();
                    SetReturnRequest(result, response, HttpStatusCode.OK);
                    if (result.Success)
                    {
                        JObject jsonAux = JObject.Parse(result.Data);
                        // Tokens are stored only when the body has data.access_token. A 200
                        // response without it leaves the old tokens in place.
                        if (jsonAux["data"]["access_token"] != null)
                        {
                            _token = jsonAux["data"]["access_token"].ToString();
                            _refreshToken = jsonAux["data"]["refresh_token"].ToString();
                        }
                    }
                }
                catch (Exception ex)
                {
                    SetReturnException(result, ex);
                }
            }


            return result;
        }
        
        
        /// <summary>
        /// Faz a request do token, faz o request do refresh token ou faz a request do token novo, caso o refresh token seja valido.
        /// </summary>
        /// <returns></returns>
        private IRestResponse GetResponseToken()
        {
            Console.WriteLine("GetToken");
            // With no refresh token, for example on the first call, it goes straight to a full
            // login.
            if (string.IsNullOrEmpty(_refreshToken))
            {
                return GetNewToken();
            }
            var result = GetRefreshToken();
            // Any unsuccessful refresh, whatever the status, falls back to a full login with the
            // username and password.
            if (!result.IsSuccessful)
            {
                return GetNewToken();
            }

            return result;
        }

        /// <summary>
        /// Faz a chamada para buscar o novo token na AiqFome
        /// Usado caso o refresh token seja igual a null ou caso o refresh token seja inválido ou expirado.
        /// </summary>
        /// <returns></returns>
        private IRestResponse GetNewToken()
        {
            var client = new RestClient(_urlBase + "auth/token");
            // A value of -1 disables the RestSharp timeout, so the call waits for as long as the
            // server takes.
            client.Timeout = -1;
            // The token requests are sent without a Bearer header, since no token may exist yet.
            RestRequest request = MakeRequest(Method.POST, false);

            AddCredentialsToRequest(request);

            return client.Execute(request);
        }
        /// <summary>
        /// Faz a chamada para buscar o token na AiqFome utilizando o refresh token
        /// </summary>
        /// <returns></returns>
        private IRestResponse GetRefreshToken()
        {
            var client = new RestClient(_urlBase + "auth/token/refresh");
            client.Timeout = -1;
            RestRequest request = MakeRequest(Method.POST, false);

            AddCredentialsToRequest(request);

            // The refresh call sends the refresh token as a header together with the same Basic
            // credentials and body as a full login.
            request.AddHeader("RefreshToken", _refreshToken);
            return client.Execute(request);
        }

        /// <summary>
        /// Esse metodo é responsavel por adicionar os credenciais na request do token.
        /// </summary>
        /// <param name="request"></param>
        private void AddCredentialsToRequest(RestRequest request)
        {
            // Basic auth is the Base64 of "ClientId:ClientSecret" encoded as ISO-8859-1. For
            // example, "a:b" becomes "YTpi".
            string authorizationBearer =
                Convert.ToBase64String(Encoding.GetEncoding("ISO-8859-1")
                    .GetBytes($"{_configModel.ClientId}:{_configModel.ClientSecret}"));
            // The user credentials go in the JSON body, separate from the client credentials in
            // the header.
            string requestJson = JsonConvert.SerializeObject(new
            {
                username = _configModel.UserName,
                password = _configModel.Password
            });
            request.AddHeader("Authorization", "Basic " + authorizationBearer);
            request.AddParameter("application/json", requestJson, ParameterType.RequestBody);
        }

        /// <summary>
        /// Seta os valores na request do restSharp para que possamos acessar as informações obtidas na consulta no objeto ResultModel
        /// </summary>
        /// <param name="objRet">Objeto que dispõe os dados da request</param>
        /// <param name="response">Resposta da Request</param>
        /// <param name="listSucess">Resposta de sucesso que o serviço consumido pode retornar</param>
        private void SetReturnRequest(ResultModel objRet, IRestResponse response,
            params HttpStatusCode[] listSucess)
        {
            // A new object created here would not reach the caller. Every call site in this class
            // passes an existing one.
            if (objRet == null)
            {
                objRet = new ResultModel();
            }

            objRet.CodeHttp = response.StatusCode;
            objRet.MessageHttp = response.StatusDescription;
            objRet.Data = response.Content;

            var SucessoRequisicao = false;
            // Success requires an exact match with one of the listed codes. For example, 201 fails
            // when only OK is passed.
            foreach (HttpStatusCode sucess in listSucess)
            {
                if (response.StatusCode == sucess)
                {
                    SucessoRequisicao = true;
                }
            }

            objRet.Success = SucessoRequisicao;
            var sbERROR = new StringBuilder();
            // A body that is not a JSON object makes the parse throw. The error is only logged,
            // and MessageException keeps whatever was collected before.
            try
            {
                if (!objRet.Success)
                {
                    if (string.IsNullOrEmpty(objRet.MessageHttp))
                    {
                        objRet.MessageHttp = "Internal API error";
                    }

                    if (response.ErrorException != null && !string.IsNullOrEmpty(
                            response.ErrorException.Message))
                    {
                        sbERROR.AppendLine(response.ErrorException.Message);
                    }

                    if (!string.IsNullOrEmpty(objRet.Data))
                    {
                        JObject jsonAux = JObject.Parse(objRet.Data);
                        var error_code = "";
                        var moreInformation = "";
                        var message = "";
                        if (jsonAux.ContainsKey("error_code"))
                        {
                            error_code = jsonAux["error_code"].ToString();
                        }

                        if (jsonAux.ContainsKey("message"))
                        {
                            message = jsonAux["message"].ToString();
                        }

                        // Repeated texts are dropped. With status text "Bad Request" and
                        // error_code "bad request", only the message is added.
                        if (!string.IsNullOrEmpty(error_code) && !error_code.ToLower()
                                .Equals(objRet.MessageHttp.ToLower()))
                        {
                            sbERROR.AppendLine(error_code);
                        }

                        if (!string.IsNullOrEmpty(message))
                        {
                            // moreInformation is always empty here, so this part filters only an
                            // empty message, which the check above already excludes.
                            if (!message.ToLower().Equals(objRet.MessageHttp.ToLower()) &&
                                !message.ToLower().Equals(error_code.ToLower()) && !message
                                    .ToLower().Equals(moreInformation.ToLower()))
                            {
                                sbERROR.AppendLine(message);
                            }
                        }
                    }
                }
            }
            catch (Exception e)
            {
                Console.WriteLine(e.Message);
            }

            objRet.MessageException = sbERROR.ToString()?.Trim();
        }

        /// <summary>
        /// Seta os dados obtidos em uma exception como por exemplo erros de time out na request.
        /// </summary>
        /// <param name="objRet"></param>
        /// <param name="ex"></param>
        private void SetReturnException(ResultModel objRet, Exception ex)
        {
            // As in SetReturnRequest, the callers always pass an existing object.
            if (objRet == null)
            {
                objRet = new ResultModel();
            }

            objRet.Success = false;
            objRet.CodeHttp = HttpStatusCode.InternalServerError;
            objRet.MessageHttp = "Internal API error";
            objRet.MessageException = ex.Message;
        }

        /// <summary>
        /// Esse metodo é responsavel por atualizar o valor do token na request antes de envia-la,
        /// caso nenhum metodo não atualize manualmente o valor do token na request a request só será enviada sem o token na url.
        /// </summary>
        /// <param name="request"></param>
        /// <returns></returns>
        private RestRequest AtualizandoTokenNaRequest(RestRequest request)
        {
            // AddOrUpdate replaces the old Bearer header, so a request resent after a token
            // refresh does not carry two Authorization headers.
            request.AddOrUpdateHeader("Authorization", "Bearer " + _token);
            return request;
        }

        /// <summary>
        /// Faz a montagem da mensagem a ser enviada na RestRequest
        /// </summary>
        /// <param name="method"></param>
        /// <param name="anexarToken"></param>
        /// <returns></returns>
        private RestRequest MakeRequest(Method method, bool anexarToken = true)
        {
            // Every request carries the user-agent, the JSON content type and the client
            // authorization headers. Token requests pass anexarToken false.
            var request = new RestRequest(method);
            request.AddHeader("Aiq-User-Agent", _configModel.AiqUserAgent);
            request.AddHeader("Content-Type", "application/json");
            request.AddHeader("aiq-client-authorization",
                "YOUR_AIQ_CLIENT_AUTHORIZATION");
            if (anexarToken)
            {
                request = AtualizandoTokenNaRequest(request);
            }


            return request;
        }

        /// <summary>
        /// Executa uma request, caso o token seja invalido faz a requisição do token novamente e tenta a request novamente,
        /// caso ocorra algum erro na atualização do token o retorno será um resultModel com erro na obtenção do token.
        /// </summary>
        /// <param name="url"></param>
        /// <param name="request"></param>
        /// <returns></returns>
        private ResultModel ExecuteRequest(string url, RestRequest request)
        {
            // Each call builds a new RestClient for the full URL, with no timeout.
            var result = new ResultModel();

            var client = new RestClient(url);
            client.Timeout = -1;
            IRestResponse response = client.Execute(request);
            var tokenIsValid = TokenIsValid(response);

            // Anything not detected as an auth failure is returned as is, including other non-200
            // errors, which come back with Success false.
            if (tokenIsValid)
            {
                SetReturnRequest(result, response, HttpStatusCode.OK);
                return result;
            }

            // Waits one second before asking for a new token after an auth failure.
            Thread.Sleep(1000);
            // On a failed token fetch, the caller receives the token error instead of the original
            // response.
            result = GetToken();
            if (result.Success)
            {
                request = AtualizandoTokenNaRequest(request);
                // Resends the same request object with the new token once. Another auth failure is
                // returned as is.
                response = client.Execute(request);
                result = new ResultModel();
                SetReturnRequest(result, response, HttpStatusCode.OK);
                return result;
            }

            return result;
        }

        /// <summary>
        /// Avalia se o token é valido, o token é invalido caso encontre alguma das mensagens de erro
        /// </summary>
        /// <param name="response"></param>
        /// <returns></returns>
        private bool TokenIsValid(IRestResponse response)
        {
            // A 401 whose body contains "Unauthorized", or any response whose body contains "Token
            // is not active", counts as an expired token.
            if ((response is { StatusCode: HttpStatusCode.Unauthorized } &&
                 response.Content.Contains("Unauthorized")) || response.Content.Contains("Token is not active")
                || response == null)
            {
                return false;
            }

            return true;
        }

        #endregion

        #region API STORE MANAGEMENT

        /// <summary>
        /// Verifica os dados das lojas
        /// </summary>
        /// <returns></returns>
        public ResultModel GetStores()
        {
            var result = new ResultModel();
            try
            {
                var request = MakeRequest(Method.GET);
                result = ExecuteRequest($"{_urlBase}store", request);
            }
            catch (Exception ex)
            {
                SetReturnException(result, ex);
            }

            return result;
        }

        /// <summary>
        /// Opens, closes or puts on stand-by the store set in ConfigModel.StoreId. The id is sent
        /// in the JSON body.
        /// </summary>
        public ResultModel SetStoreStatus(StatusStore statusStore)
        {
            var result = new ResultModel();
            try
            {
                string url = $"{_urlBase}store/{GetMethodByStatusStoreEnum(statusStore)}";

                var request = MakeRequest(Method.POST);
                string requestJson = JsonConvert.SerializeObject(new
                {
                    id = _configModel.StoreId
                });
                request.AddParameter("application/json", requestJson, ParameterType.RequestBody);
                result = ExecuteRequest(url, request);
            }
            catch (Exception ex)
            {
                SetReturnException(result, ex);
            }
            return result;
        }

        /// <summary>
        /// Maps the enum to a URL segment. Unknown values close the store.
        /// </summary>
        private string GetMethodByStatusStoreEnum(StatusStore statusStore)
        {
            switch (statusStore)
            {
                case StatusStore.OPEN:
                    return "open";
                case StatusStore.CLOSE:
                    return "close";
                case StatusStore.STAND_BY:
                    return "stand-by";
                default:
                    return "close";
            }
        }
        #endregion

        #region API ORDER MANAGEMENT

        /// <summary>
        /// Esse metodo faz a busca dos pedidos na API
        /// </summary>
        /// <returns></returns>
        public ResultModel GetNewOrders()
        {
            var result = new ResultModel();
            try
            {
                var request = MakeRequest(Method.GET);
                result = ExecuteRequest($"{_urlBase}orders", request);
            }
            catch (Exception ex)
            {
                SetReturnException(result, ex);
            }

            return result;
        }

        /// <summary>
        /// Esse metodo aceita um pedido uma vez que o pedido for aceito a AiqFome, faz a comunicação com o cliente para informa-lo do ocorrido.
        /// </summary>
        /// <param name="orderId"></param>
        /// <returns></returns>
        public ResultModel SetOrderAccept(string orderId)
        {
            var result = new ResultModel();
            try
            {
                // The marketplace's mark-as-read call is exposed here as accepting the order.
                var request = MakeRequest(Method.POST);
                string requestJson = JsonConvert.SerializeObject(new
                {
                    order_id = orderId
                });
                request.AddParameter("application/json", requestJson, ParameterType.RequestBody);
                result = ExecuteRequest($"{_urlBase}orders/mark-as-read", request);
            }
            catch (Exception ex)
            {
                SetReturnException(result, ex);
            }

            return result;
        }

        /// <summary>
        /// Esse metodo marca um pedido como pronto para entrega
        /// </summary>
        /// <param name="orderId"></param>
        /// <returns></returns>
        public ResultModel SetOrderReady(string orderId)
        {
            var result = new ResultModel();
            try
            {
                var request = MakeRequest(Method.POST);
                string requestJson = JsonConvert.SerializeObject(new
                {
                    order_id = orderId
                });
                request.AddParameter("application/json", requestJson, ParameterType.RequestBody);
                result = ExecuteRequest($"{_urlBase}orders/mark-as-ready", request);
            }
            catch (Exception ex)
            {
                SetReturnException(result, ex);
            }

            return result;
        }

        /// <summary>
        /// Esse metodo mostra os detalhes de um pedido somente.
        /// </summary>
        /// <param name="orderId"></param>
        /// <returns></returns>
        public ResultModel GetOrderDetails(string orderId)
        {
            var result = new ResultModel();
            try
            {
                var request = MakeRequest(Method.GET);
                // orderId is inserted into the path without encoding.
                result = ExecuteRequest($"{_urlBase}orders/{orderId}", request);
            }
            catch (Exception ex)
            {
                SetReturnException(result, ex);
            }

            return result;
        }

        /// <summary>
        /// Obtem os pedidos que foram cancelados.
        /// </summary>
        /// <returns></returns>
        public ResultModel GetOrdersCancelled()
        {
            var result = new ResultModel();
            try
            {
                var request = MakeRequest(Method.GET);
                result = ExecuteRequest($"{_urlBase}orders/cancelled", request);
            }
            catch (Exception ex)
            {
                SetReturnException(result, ex);
            }

            return result;
        }

        #endregion

        #region API MENU MANAGEMENT

        /// <summary>
        /// Esse metodo faz a busca de um catalago de items com base em uma categoria.
        /// </summary>
        /// <returns></returns>
        public ResultModel GetItemsByCategory(string categoryId)
        {
            var result = new ResultModel();
            try
            {
                var request = MakeRequest(Method.GET);
                result = ExecuteRequest($"{_urlBase}menu/{_configModel.StoreId}/categories/{categoryId}/items", request);
            }
            catch (Exception ex)
            {
                SetReturnException(result, ex);
            }

            return result;
        }

        /// <summary>
        /// Flips availability each time it is called. Calling it twice restores the original state.
        /// </summary>
        public ResultModel SetItemToggleStatus(string itemUuid)
        {
            var result = new ResultModel();
            try
            {
                var request = MakeRequest(Method.PUT);
                result = ExecuteRequest($"{_urlBase}menu/{_configModel.StoreId}/items/{itemUuid}/toggle-status", request);
            }
            catch (Exception ex)
            {
                SetReturnException(result, ex);
            }
            return result;
        }

        #endregion

        /// <summary>
        /// Esse metodo faz a busca das categorias de um cardapio
        /// </summary>
        /// <returns></returns>
        public ResultModel GetMenuCategories()
        {
            var result = new ResultModel();
            try
            {
                var request = MakeRequest(Method.GET);
                result = ExecuteRequest($"{_urlBase}menu/{_configModel.StoreId}/categories", request);
            }
            catch (Exception ex)
            {
                SetReturnException(result, ex);
            }

            return result;
        }

        /// <summary>
        /// Faz a busca dos itens de uma respectiva categoria.
        /// </summary>
        /// <param name="category"></param>
        /// <returns></returns>
        public ResultModel GetMenuItemsByCategories(string category)
        {
            var result = new ResultModel();
            try
            {
                var request = MakeRequest(Method.GET);
                result = ExecuteRequest($"{_urlBase}menu/{_configModel.StoreId}/categories/{category}/items", request);
            }
            catch (Exception ex)
            {
                SetReturnException(result, ex);
            }

            return result;
        }

        /// <summary>
        /// Altera o status de um produto entre ativo e inativo.
        /// </summary>
        /// <param name="itemuuid"></param>
        /// <returns></returns>
        public ResultModel SetProductStatus(string itemuuid)
        {
            var result = new ResultModel();
            try
            {
                var request = MakeRequest(Method.PUT);
                result = ExecuteRequest($"{_urlBase}menu/{_configModel.StoreId}/items/{itemuuid}/toggle-status",
                    request);
            }
            catch (Exception ex)
            {
                SetReturnException(result, ex);
            }

            return result;
        }

        /// <summary>
        /// Task responsavel por buscar os pedidos com status Aberto de forma continua,
        /// Essa task fica em execução por tempo indeterminado.
        /// Caso o status da variavel BusyAutoGetNewOrders seja false a task será finalizada automaticamente
        /// Não é possivel iniciar essa task novamente caso ela esteja em execução.
        /// </summary>
        public void StartAutoGetNewOrders()
        {
            // This guard stops a second loop from starting while the flag is set. The check and
            // the set are not atomic.
            if (BusyAutoGetNewOrders)
            {
                return;
            }

            BusyAutoGetNewOrders = true;
            int generation = Interlocked.Increment(ref _newOrdersGeneration);
            new Task(() =>
            {
                Console.WriteLine("StartAutoGetNewOrders");
                // The first fetch runs immediately, then every 20 seconds. After a stop, the loop
                // ends only when the current sleep finishes, so up to 20 seconds later.
                while (BusyAutoGetNewOrders && generation == Volatile.Read(ref _newOrdersGeneration))
                {
                    // Failures are delivered through the event as a ResultModel, never thrown, so
                    // the loop keeps running through errors.
                    ResultModel resultModel = GetNewOrders();
                    OnAutoGetNewOrders(resultModel);
                    Thread.Sleep(TimeSpan.FromSeconds(20));
                }
            }).Start();
        }

        /// <summary>
        /// Task responsavel por buscar os pedidos com status Cancelado de forma continua,
        /// Essa task fica em execução por tempo indeterminado.
        /// Caso o status da variavel BusyAutoGetCancelledOrders seja false a task será finalizada automaticamente.
        /// Não é possivel iniciar essa task novamente caso ela esteja em execução.
        /// </summary>
        public void StartAutoGetCanceledOrders()
        {
            if (BusyAutoGetCancelledOrders)
            {
                return;
            }

            BusyAutoGetCancelledOrders = true;
            int generation = Interlocked.Increment(ref _cancelledOrdersGeneration);
            new Task(() =>
            {
                Console.WriteLine("StartAutoGetCancelledOrders");
                while (BusyAutoGetCancelledOrders && generation == Volatile.Read(ref _cancelledOrdersGeneration))
                {
                    ResultModel resultModel = GetOrdersCancelled();
                    OnAutoGetCancelledOrders(resultModel);
                    Thread.Sleep(TimeSpan.FromSeconds(20));
                }
            }).Start();
        }

        /// <summary>
        /// Altera a variavel interna para parar a task de buscar os pedidos abertos
        /// </summary>
        public void StopAutoGetNewOrders()
        {
            // Only clears the flag. The running task sees it on its next loop check, and the event
            // may still fire once more.
            BusyAutoGetNewOrders = false;
            Console.WriteLine("StopAutoGetNewOrders");
        }

        /// <summary>
        /// Altera a variavel interna para parar a task de buscar os pedidos cancelados
        /// </summary>
        public void StopAutoGetCancelledOrders()
        {
            BusyAutoGetCancelledOrders = false;
            Console.WriteLine("StopAutoGetCancelledOrders");
        }

    }
}
