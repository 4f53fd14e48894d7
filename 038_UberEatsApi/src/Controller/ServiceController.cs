/*
 * Wraps a remote store and order REST API in synchronous methods that report every outcome through
 * a ResultModel. GetToken performs a client-credentials login and stores the access token in
 * _token. Each method that calls UBER_URL builds its Bearer header from that field. When
 * TokenIsValid rejects a response, the method calls GetToken once and repeats the request.
 * SetReturnRequest turns each response into the result by checking its status against the codes
 * that method accepts, and SetReturnException covers thrown exceptions. The Start methods run
 * background loops that poll new or canceled orders every 45 seconds and pass each result to the
 * matching event.
 */
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using RestSharp;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Net;
using System.Text;
using System.Threading.Tasks;
using UberEats.Api.Enums;
using UberEats.Api.Helper;
using UberEats.Api.Models;
using UberEats.Api.Models.UberEatsModel.Azure;
using UberEats.Api.Models.UberEatsModel.Menus;

namespace UberEats.Api.Controller
{
    /// <summary>
    /// One instance holds one store's configuration and one token. The token field is read by every
    /// authorized request, including those made from the polling loops, which run on thread-pool
    /// threads alongside direct calls.
    /// </summary>
    public class ServiceController
    {
        #region Declarações UberEats.Api

        /// <summary>
        /// Space-separated OAuth scopes, sent as the scope parameter of the token request built in
        /// GetResponseToken.
        /// </summary>
        private const string SCOPE = "eats.order eats.store eats.store.orders.read eats.store.orders.cancel eats.store.orders.restaurantdelivery.status eats.store.status.write";
        /// <summary>
        /// Includes the trailing space, so TOKEN_TYPE + _token gives "Bearer &lt;token&gt;". Before
        /// the first successful GetToken, _token is null and the header is only "Bearer ".
        /// </summary>
        private const string TOKEN_TYPE = "Bearer ";
        /// <summary>
        /// Base address used only by GetNewOrders_Old and SetOrdersReceived, and neither of them
        /// sends an Authorization header.
        /// </summary>
        private const string AZURE_URL = "https://orders-relay.example";
        // Settings, so the client can be pointed at another server (a stand-in on 127.0.0.1).
        public static string UBER_URL { get; set; } = "https://api.uber.com";
        /// <summary>
        /// Read each time GetResponseToken builds a client, so a change applies to the next login.
        /// Being static, it is shared by every instance, as is UBER_URL.
        /// </summary>
        public static string LOGIN_URL { get; set; } = "https://login.uber.com/oauth/v2/token";
        /// <summary>
        /// Sent as both Accept and Content-Type on the API requests. The token request sets its own
        /// form-encoded Content-Type instead.
        /// </summary>
        private const string OAUTH_CONTENT_TYPE = "application/json";

        /// <summary>
        /// Written only by GetToken and read without any locking when each authorized request
        /// builds its header.
        /// </summary>
        private string _token { get; set; }
        /// <summary>
        /// Set by GetToken from the expires_in field after it passes through ConvertUnixToDatetime.
        /// </summary>
        private DateTime _validadeToken { get; set; }
        private ConfigModel _configModel { get; set; }

        /// <summary>
        /// Both handler types receive the ResultModel of one polling round, whether that round
        /// succeeded or failed.
        /// </summary>
        public delegate void AutoGetNewOrdersEventHandler(ResultModel resultModel);
        public delegate void AutoGetCanceledOrdersEventHandler(ResultModel resultModel);

        /// <summary>
        /// Set by StartAutoGetNewOrders and cleared by StopAutoGetNewOrders. The polling loop tests
        /// it before each round.
        /// </summary>
        public bool BusyAutoGetNewOrders { get; private set; }
        /// <summary>
        /// Incremented on each start. A loop keeps running only while the value it captured at
        /// start is still the current one, so a restart retires any older loop.
        /// </summary>
        private int _newOrdersGeneration;
        public bool BusyAutoGetCanceledOrders { get; private set; }
        private int _canceledOrdersGeneration;

        #endregion

        #region Constructor

        public ServiceController(ConfigModel Config)
        {
            _configModel = Config;
            // Copies the Homologacao setting into SecurityProcessKey.ProcessoEmHomologacao once,
            // at construction. This class does not copy a later change to the config's flag.
            SecurityProcessKey.ProcessoEmHomologacao = _configModel.Homologacao;
        }

        #endregion

        #region Getters & Setters

        /// <summary>
        /// Obtem o token de acesso a API
        /// </summary>
        /// <returns></returns>
        public ResultModel GetToken()
        {
            // Success reflects only the HTTP 200 check. A 200 body without access_token leaves the
            // previous _token in place and still reports success.
            ResultModel resultModel = new ResultModel();
            try
            {
                IRestResponse response = GetResponseToken();
                SetReturnRequest(resultModel, response, HttpStatusCode.OK);

                if (resultModel.Success)
                {
                    // JObject.Parse throws on a body that is not a JSON object. The catch then
                    // turns the result into a failure even though the status was 200.
                    JObject obj = JObject.Parse(resultModel.Data);
                    if (obj.ContainsKey("access_token"))
                        _token = obj["access_token"].ToString();

                    // expires_in is read as text, parsed by Convert.ToInt64 and passed to
                    // ConvertUnixToDatetime, which treats it as milliseconds after the Unix epoch.
                    // A non-numeric value throws after _token has already been replaced, so the
                    // new token is kept while the result reports failure.
                    if (obj.ContainsKey("expires_in"))
                        _validadeToken = ConvertUnixToDatetime(Convert.ToInt64(obj["expires_in"].ToString()));
                }
            }
            catch (Exception e)
            {
                SetReturnException(resultModel, e);
            }

            return resultModel;
        }

        /// <summary>
        /// Builds a form-encoded client-credentials POST to LOGIN_URL using the configured ClientId
        /// and ClientSecret. RestSharp places POST parameters in the form body. Execute returns
        /// HTTP errors as a response with its status code rather than throwing.
        /// </summary>
        private IRestResponse GetResponseToken()
        {
            //* Processo de login na API para obtenção do token de acesso
            var client = new RestClient(LOGIN_URL);
            var request = new RestRequest(Method.POST);
            request.AddHeader("Content-Type", "application/x-www-form-urlencoded");
            request.AddParameter("client_id", _configModel.ClientId);
            request.AddParameter("client_secret", _configModel.ClientSecret);
            request.AddParameter("grant_type", "client_credentials");
            request.AddParameter("scope", SCOPE);
            return client.Execute(request);
        }

        /// <summary>
        /// Returns false for a null response, or for a 401 whose body contains the lowercase word
        /// "unauthorized". The &amp;&amp; binds tighter than ||, so a null response fails the first
        /// part and is then caught by the final null test. Any other response counts as valid and
        /// goes on to SetReturnRequest, including other error codes and a 401 without that word.
        /// For example, a 401 with {"error":"unauthorized"} gives false, while a 403 gives true.
        /// </summary>
        private bool TokenIsValid(IRestResponse response)
        {
            if (response?.StatusCode == HttpStatusCode.Unauthorized && response.Content.Contains("unauthorized") || response == null)
                return false;

            return true;
        }

        /// <summary>
        /// Lists the store's orders from AZURE_URL with no token and no retry. Success requires
        /// 200, and the body is returned raw in Data.
        /// </summary>
        private ResultModel GetNewOrders_Old()
        {
            ResultModel resultModel = new ResultModel();
            try
            {
                var client = new RestClient(AZURE_URL);
                var request = new RestRequest("/api/orders/list/{eats_store_id}", Method.GET);
                // StoreId fills the path segment, so every call is scoped to the one configured
                // store.
                request.AddUrlSegment("eats_store_id", _configModel.StoreId);

                IRestResponse response = client.Execute(request);
                SetReturnRequest(resultModel, response, HttpStatusCode.OK);
            }
            catch (Exception e)
            {
                SetReturnException(resultModel, e);
            }

            return resultModel;
        }

        /// <summary>
        /// Posts a JSON array holding one CompleteOrder per id to the complete endpoint. Called
        /// with no ids, the body is an empty array.
        /// </summary>
        private ResultModel SetOrdersReceived(params string[] pedidosIds)
        {
            ResultModel resultModel = new ResultModel();
            try
            {
                var client = new RestClient(AZURE_URL);
                var request = new RestRequest("/api/orders/complete/{eats_store_id}", Method.POST);
                request.AddUrlSegment("eats_store_id", _configModel.StoreId);

                List<CompleteOrder> listComplete = new List<CompleteOrder>();
                foreach (string id in pedidosIds)
                    listComplete.Add(new CompleteOrder(id));

                request.AddJsonBody(listComplete);
                IRestResponse response = client.Execute(request);
                // Only 204 counts as success here. A 200 with a body would be reported as a
                // failure.
                SetReturnRequest(resultModel, response, HttpStatusCode.NoContent);
            }
            catch (Exception e)
            {
                SetReturnException(resultModel, e);
            }

            return resultModel;
        }

        #endregion

        #region Actions in Orders

        /// <summary>
        /// Obtem novos pedidos
        /// </summary>
        /// <returns></returns>
        public ResultModel GetNewOrders()
        {
            // resultModel starts empty and is replaced either by the response mapping or by
            // GetToken's result, whichever ends the loop.
            ResultModel resultModel = new ResultModel();
            try
            {
                // Loops only to retry after a token renewal; it ends on any non-401 answer or when
                // renewal fails. A 401 after one successful renewal is returned to the caller as a
                // failure.
                bool tokenRenewed = false;
                while (true)
                {
                    // Client and request are rebuilt on each pass so that the retry places the
                    // renewed _token in its Authorization header.
                    var client = new RestClient(UBER_URL);
                    var request = new RestRequest("v1/eats/stores/{eats_store_id}/created-orders", Method.GET);
                    string authorization = TOKEN_TYPE + _token;

                    request.AddUrlSegment("eats_store_id", _configModel.StoreId);
                    // Asks for at most 5 created orders per call.
                    request.AddQueryParameter("limit", "5");
                    request.AddHeader("Accept", OAUTH_CONTENT_TYPE);
                    request.AddHeader("Content-Type", OAUTH_CONTENT_TYPE);
                    request.AddHeader("Authorization", authorization);

                    IRestResponse response = client.Execute(request);
                    if (TokenIsValid(response) || tokenRenewed)
                    {
                        SetReturnRequest(resultModel, response, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        // Overwrites resultModel with the login result. If renewal fails, the
                        // caller receives the token endpoint's status, body and message instead of
                        // the 401 from the orders call.
                        resultModel = GetToken();
                        if (!resultModel.Success)
                            break;
                        tokenRenewed = true;
                    }
                }
            }
            catch (Exception e)
            {
                SetReturnException(resultModel, e);
            }

            return resultModel;
        }

        /// <summary>
        /// Obtem os detalhes de um pedido
        /// </summary>
        /// <param name="pedidoReferenceId"></param>
        /// <returns></returns>
        public ResultModel GetOrderDetails(string pedidoReferenceId)
        {
            // Uses the same single-renewal loop as GetNewOrders. pedidoReferenceId goes into the
            // v2 order path, and on 200 the order JSON is returned raw in Data.
            ResultModel resultModel = new ResultModel();
            try
            {
                bool tokenRenewed = false;
                while (true)
                {
                    var client = new RestClient(UBER_URL);
                    var request = new RestRequest("v2/eats/order/{order_id}", Method.GET);
                    string authorization = TOKEN_TYPE + _token;

                    request.AddUrlSegment("order_id", pedidoReferenceId);
                    request.AddHeader("Accept", OAUTH_CONTENT_TYPE);
                    request.AddHeader("Content-Type", OAUTH_CONTENT_TYPE);
                    request.AddHeader("Authorization", authorization);

                    IRestResponse response = client.Execute(request);
                    if (TokenIsValid(response) || tokenRenewed)
                    {
                        SetReturnRequest(resultModel, response, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        resultModel = GetToken();
                        if (!resultModel.Success)
                            break;
                        tokenRenewed = true;
                    }
                }
            }
            catch (Exception e)
            {
                SetReturnException(resultModel, e);
            }

            return resultModel;
        }

        /// <summary>
        /// Realiza atividades associadas ao pedido
        /// </summary>
        /// <param name="pedidoReferenceId"></param>
        /// <param name="status"></param>
        /// <param name="details">Motivo do cancelamento (Opcional)</param>
        /// <param name="cancel_reason">(Opcional)</param>
        /// <returns></returns>
        public ResultModel SetOrderStatus(string pedidoReferenceId, StatusStartPedido status, string details = "", CancelReason cancel_reason = CancelReason.RESTAURANT_TOO_BUSY)
        {
            ResultModel resultModel = new ResultModel();
            try
            {
                bool tokenRenewed = false;
                while (true)
                {
                    // The path segment comes from the enum's Description. ACCEPTED_POS_SAVE gives
                    // .../orders/{id}/accept_pos_order and CANCEL gives .../orders/{id}/cancel.
                    string _status = GetEnumDescription(status);

                    var client = new RestClient(UBER_URL);
                    var request = new RestRequest("v1/eats/orders/{order_id}/{resourceStatus}", Method.POST);
                    string authorization = TOKEN_TYPE + _token;

                    request.AddUrlSegment("order_id", pedidoReferenceId);
                    request.AddUrlSegment("resourceStatus", _status);
                    request.AddHeader("Accept", OAUTH_CONTENT_TYPE);
                    request.AddHeader("Content-Type", OAUTH_CONTENT_TYPE);
                    request.AddHeader("Authorization", authorization);

                    // A cancel sends the CancelReason member name plus the details text. With the
                    // defaults the body is {"reason":"RESTAURANT_TOO_BUSY","details":""}.
                    if (status == StatusStartPedido.CANCEL)
                    {
                        var cancelPost = new Dictionary<string, string>();
                        cancelPost.Add("reason", cancel_reason.ToString());
                        cancelPost.Add("details", details);
                        request.AddJsonBody(cancelPost);
                    }
                    else
                    {
                        // Every non-cancel status sends the fixed body {"reason":"accepted"}.
                        var acceptPos = new Dictionary<string, string>();
                        acceptPos.Add("reason", "accepted");
                        request.AddJsonBody(acceptPos);
                    }

                    IRestResponse response = client.Execute(request);
                    if (TokenIsValid(response) || tokenRenewed)
                    {
                        // Both 204 and 200 count as success here, whereas the other methods accept
                        // a single code.
                        SetReturnRequest(resultModel, response, HttpStatusCode.NoContent, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        resultModel = GetToken();
                        if (!resultModel.Success)
                            break;
                        tokenRenewed = true;
                    }
                }
            }
            catch (Exception e)
            {
                SetReturnException(resultModel, e);
            }

            return resultModel;
        }

        /// <summary>
        /// Obtem todos os pedidos que foram marcados para cancelamento (Loja Fechada/Cancelado/Cancelado pois o endereço de entrega foi identificado como um endereço de entrega incorreto)
        /// </summary>
        /// <returns></returns>
        public ResultModel GetCanceledOrders()
        {
            ResultModel resultModel = new ResultModel();
            try
            {
                // Uses the same loop as GetNewOrders, but sends no limit parameter on this
                // request.
                bool tokenRenewed = false;
                while (true)
                {
                    var client = new RestClient(UBER_URL);
                    var request = new RestRequest("v1/eats/stores/{eats_store_id}/canceled-orders", Method.GET);
                    string authorization = TOKEN_TYPE + _token;

                    request.AddUrlSegment("eats_store_id", _configModel.StoreId);
                    request.AddHeader("Accept", OAUTH_CONTENT_TYPE);
                    request.AddHeader("Content-Type", OAUTH_CONTENT_TYPE);
                    request.AddHeader("Authorization", authorization);

                    IRestResponse response = client.Execute(request);
                    if (TokenIsValid(response) || tokenRenewed)
                    {
                        SetReturnRequest(resultModel, response, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        resultModel = GetToken();
                        if (!resultModel.Success)
                            break;
                        tokenRenewed = true;
                    }
                }
            }
            catch (Exception e)
            {
                SetReturnException(resultModel, e);
            }

            return resultModel;
        }

        #endregion

        #region Store & Product

        /// <summary>
        /// Atualiza a disponibilidade do estabelecimento.
        /// </summary>
        /// <param name="status"></param>
        /// <returns></returns>
        public ResultModel SetStoreStatus(StatusDisponibilidade status)
        {
            ResultModel resultModel = new ResultModel();
            try
            {
                bool tokenRenewed = false;
                while (true)
                {
                    // Each pass posts the same body, so the retry after renewal repeats the
                    // identical status change.
                    var client = new RestClient(UBER_URL);
                    var request = new RestRequest("v1/eats/store/{store_id}/status", Method.POST);
                    string authorization = TOKEN_TYPE + _token;

                    request.AddUrlSegment("store_id", _configModel.StoreId);
                    request.AddHeader("Accept", OAUTH_CONTENT_TYPE);
                    request.AddHeader("Content-Type", OAUTH_CONTENT_TYPE);
                    request.AddHeader("Authorization", authorization);

                    var status_post = new Dictionary<string, string>();
                    // The enum member name is sent as is, giving {"status":"ONLINE"} or
                    // {"status":"PAUSED"}.
                    status_post.Add("status", status.ToString());
                    request.AddJsonBody(status_post);

                    IRestResponse response = client.Execute(request);
                    if (TokenIsValid(response) || tokenRenewed)
                    {
                        // Only 200 counts as success for this POST, while the item POSTs in
                        // SetProductStatus and SetProductPrice expect 204.
                        SetReturnRequest(resultModel, response, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        resultModel = GetToken();
                        if (!resultModel.Success)
                            break;
                        tokenRenewed = true;
                    }
                }
            }
            catch (Exception e)
            {
                SetReturnException(resultModel, e);
            }

            return resultModel;
        }

        /// <summary>
        /// Retorna o status da loja
        /// </summary>
        /// <returns></returns>
        public ResultModel GetStoreStatus()
        {
            // Uses the same path as SetStoreStatus but with GET. The current status JSON is
            // returned raw in Data.
            ResultModel resultModel = new ResultModel();
            try
            {
                bool tokenRenewed = false;
                while (true)
                {
                    var client = new RestClient(UBER_URL);
                    var request = new RestRequest("v1/eats/store/{store_id}/status", Method.GET);
                    string authorization = TOKEN_TYPE + _token;

                    request.AddUrlSegment("store_id", _configModel.StoreId);
                    request.AddHeader("Accept", OAUTH_CONTENT_TYPE);
                    request.AddHeader("Content-Type", OAUTH_CONTENT_TYPE);
                    request.AddHeader("Authorization", authorization);

                    IRestResponse response = client.Execute(request);
                    if (TokenIsValid(response) || tokenRenewed)
                    {
                        SetReturnRequest(resultModel, response, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        resultModel = GetToken();
                        if (!resultModel.Success)
                            break;
                        tokenRenewed = true;
                    }
                }
            }
            catch (Exception e)
            {
                SetReturnException(resultModel, e);
            }

            return resultModel;
        }

        /// <summary>
        /// Atualiza a disponibilidade dos produtos
        /// </summary>
        /// <param name="status"></param>
        /// <param name="externalCodeId"></param>
        /// <returns></returns>
        public ResultModel SetProductStatus(StatusDisponibilidade status, string externalCodeId)
        {
            ResultModel resultModel = new ResultModel();
            try
            {
                bool tokenRenewed = false;
                while (true)
                {
                    // Shares its endpoint with SetProductPrice, and only the body differs:
                    // suspension info here, price info there. externalCodeId selects the item in
                    // the path.
                    var client = new RestClient(UBER_URL);
                    var request = new RestRequest("v2/eats/stores/{store_id}/menus/items/{item_id}", Method.POST);
                    string authorization = TOKEN_TYPE + _token;

                    request.AddUrlSegment("store_id", _configModel.StoreId);
                    request.AddUrlSegment("item_id", externalCodeId);
                    request.AddHeader("Accept", OAUTH_CONTENT_TYPE);
                    request.AddHeader("Content-Type", OAUTH_CONTENT_TYPE);
                    request.AddHeader("Authorization", authorization);

                    var post = new Dictionary<string, object>();
                    var suspensionInfo = new Dictionary<string, object>();
                    var suspension = new Dictionary<string, object>();
                    // Builds {"suspension_info":{"suspension":{"suspend_until":N}}}, where ONLINE
                    // sends 1 and any other status sends the larger fixed value.
                    if (status == StatusDisponibilidade.ONLINE)
                        suspension.Add("suspend_until", 1);
                    else
                        suspension.Add("suspend_until", 7258118400);
                    suspensionInfo.Add("suspension", suspension);
                    post.Add("suspension_info", suspensionInfo);

                    request.AddJsonBody(post);

                    IRestResponse response = client.Execute(request);
                    if (TokenIsValid(response) || tokenRenewed)
                    {
                        SetReturnRequest(resultModel, response, HttpStatusCode.NoContent);
                        break;
                    }
                    else
                    {
                        resultModel = GetToken();
                        if (!resultModel.Success)
                            break;
                        tokenRenewed = true;
                    }
                }
            }
            catch (Exception e)
            {
                SetReturnException(resultModel, e);
            }

            return resultModel;
        }

        /// <summary>
        /// Atualiza o preço dos produtos para pedidos via app
        /// </summary>
        /// <param name="externalCodeId"></param>
        /// <param name="price"></param>
        /// <returns></returns>
        public ResultModel SetProductPrice(string externalCodeId, int price)
        {
            ResultModel resultModel = new ResultModel();
            try
            {
                bool tokenRenewed = false;
                while (true)
                {
                    var client = new RestClient(UBER_URL);
                    var request = new RestRequest("v2/eats/stores/{store_id}/menus/items/{item_id}", Method.POST);
                    string authorization = TOKEN_TYPE + _token;

                    request.AddUrlSegment("store_id", _configModel.StoreId);
                    request.AddUrlSegment("item_id", externalCodeId);
                    request.AddHeader("Accept", OAUTH_CONTENT_TYPE);
                    request.AddHeader("Content-Type", OAUTH_CONTENT_TYPE);
                    request.AddHeader("Authorization", authorization);

                    var post = new Dictionary<string, object>();
                    var priceInfo = new Dictionary<string, object>();

                    // price is sent exactly as the integer given, with no conversion. For example,
                    // 1590 becomes {"price_info":{"price":1590}}.
                    priceInfo.Add("price", price);
                    post.Add("price_info", priceInfo);

                    request.AddJsonBody(post);

                    IRestResponse response = client.Execute(request);
                    if (TokenIsValid(response) || tokenRenewed)
                    {
                        SetReturnRequest(resultModel, response, HttpStatusCode.NoContent);
                        break;
                    }
                    else
                    {
                        resultModel = GetToken();
                        if (!resultModel.Success)
                            break;
                        tokenRenewed = true;
                    }
                }
            }
            catch (Exception e)
            {
                SetReturnException(resultModel, e);
            }

            return resultModel;
        }

        #endregion

        #region Menu

        /// <summary>
        /// Obtem o menu
        /// </summary>
        /// <returns></returns>
        public ResultModel GetMenus()
        {
            ResultModel resultModel = new ResultModel();
            try
            {
                bool tokenRenewed = false;
                while (true)
                {
                    var client = new RestClient(UBER_URL);
                    // Returns the store's whole menu JSON in Data. SetMenusBasedOnGet deserializes
                    // this into MenusRootModel.
                    var request = new RestRequest("v2/eats/stores/{eats_store_id}/menus", Method.GET);
                    string authorization = TOKEN_TYPE + _token;

                    request.AddUrlSegment("eats_store_id", _configModel.StoreId);
                    request.AddHeader("Accept", OAUTH_CONTENT_TYPE);
                    request.AddHeader("Content-Type", OAUTH_CONTENT_TYPE);
                    request.AddHeader("Authorization", authorization);

                    IRestResponse response = client.Execute(request);
                    if (TokenIsValid(response) || tokenRenewed)
                    {
                        SetReturnRequest(resultModel, response, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        resultModel = GetToken();
                        if (!resultModel.Success)
                            break;
                        tokenRenewed = true;
                    }
                }
            }
            catch (Exception e)
            {
                SetReturnException(resultModel, e);
            }

            return resultModel;
        }

        /// <summary>
        /// Atualiza o menu
        /// </summary>
        /// <param name="menuObject"></param>
        /// <returns></returns>
        public ResultModel SetMenus(MenusRootModel menuObject)
        {
            ResultModel resultModel = new ResultModel();
            try
            {
                bool tokenRenewed = false;
                while (true)
                {
                    // A null modifier_groups is replaced with an empty list before the body is
                    // built, so the request carries a list rather than a null value. The check
                    // repeats on a retry but changes nothing the second time.
                    if (menuObject.modifier_groups == null)
                        menuObject.modifier_groups = new List<ModifierGroupModel>();

                    var client = new RestClient(UBER_URL);
                    // The PUT sends the whole menu, and only 204 counts as success.
                    var request = new RestRequest("v2/eats/stores/{store_id}/menus", Method.PUT);
                    string authorization = TOKEN_TYPE + _token;

                    request.AddUrlSegment("store_id", _configModel.StoreId);
                    request.AddHeader("Accept", OAUTH_CONTENT_TYPE);
                    request.AddHeader("Content-Type", OAUTH_CONTENT_TYPE);
                    request.AddHeader("Authorization", authorization);
                    request.AddJsonBody(menuObject);

                    IRestResponse response = client.Execute(request);
                    if (TokenIsValid(response) || tokenRenewed)
                    {
                        SetReturnRequest(resultModel, response, HttpStatusCode.NoContent);
                        break;
                    }
                    else
                    {
                        resultModel = GetToken();
                        if (!resultModel.Success)
                            break;
                        tokenRenewed = true;
                    }
                }
            }
            catch (Exception e)
            {
                SetReturnException(resultModel, e);
            }

            return resultModel;
        }

        /// <summary>
        /// Atualiza o menu com base no GET do menu
        /// </summary>
        /// <returns></returns>
        public ResultModel SetMenusBasedOnGet()
        {
            ResultModel resultModel = new ResultModel();
            try
            {
                var response = GetMenus();
                // If GetMenus failed, its result is returned as is and nothing is pushed.
                if (!response.Success)
                    return response;
                // Newtonsoft deserializes the fetched menu into MenusRootModel, and SetMenus sends
                // it back. JSON fields that the model does not map are dropped along the way. A
                // deserialization exception is reported through the catch below.
                resultModel = SetMenus(JsonConvert.DeserializeObject<MenusRootModel>(response.Data));
            }
            catch (Exception e)
            {
                SetReturnException(resultModel, e);
            }

            return resultModel;
        }

        #endregion

        #region Private Methods

        /// <summary>
        /// Converte o valor unix timestamp para datetime
        /// </summary>
        /// <param name="unix_datetime"></param>
        /// <returns></returns>
        private DateTime ConvertUnixToDatetime(long unix_datetime)
        {
            // Starts from the Unix epoch in UTC, adds the value as milliseconds and converts to
            // local time. For example, 86400000 gives one day after the epoch, shown in the
            // machine's local zone.
            DateTime dtDateTime = new DateTime(1970, 1, 1, 0, 0, 0, 0, System.DateTimeKind.Utc);
            dtDateTime = dtDateTime.AddMilliseconds(unix_datetime).ToLocalTime();
            return dtDateTime;
        }

        /// <summary>
        /// Copies the status code, status description and raw body into objRet. Sets Success when
        /// the status matches any code in listSucess. On failure, fills MessageException from the
        /// transport error and the body's error, error_description and message fields.
        /// </summary>
        private void SetReturnRequest(ResultModel objRet, IRestResponse response, params HttpStatusCode[] listSucess)
        {
            if (objRet == null)
                objRet = new ResultModel();

            objRet.CodeHttp = response.StatusCode;
            objRet.MessageHttp = response.StatusDescription;
            objRet.Data = response.Content;

            bool retorno = false;
            // Every code is compared, so the order does not matter. An empty listSucess leaves
            // Success false for every response.
            foreach (HttpStatusCode statusCode in listSucess)
                if (response.StatusCode == statusCode)
                    retorno = true;

            objRet.Success = retorno;

            StringBuilder objReturnMessage = new StringBuilder();
            try
            {
                if (!objRet.Success)
                {
                    if (string.IsNullOrEmpty(objRet.MessageHttp))
                        objRet.MessageHttp = "Internal API error";

                    // A transport error reported by RestSharp becomes the first line of the
                    // message.
                    if (response.ErrorException != null && !string.IsNullOrEmpty(response.ErrorException.Message))
                        objReturnMessage.AppendLine(response.ErrorException.Message);

                    if (!string.IsNullOrEmpty(objRet.Data))
                    {
                        // JObject.Parse throws on a body that is not a JSON object, such as an
                        // array or HTML. The catch below keeps whatever lines were already
                        // gathered.
                        JObject obj = JObject.Parse(objRet.Data);
                        string error = "", error_description = "", message = "";

                        if (obj.ContainsKey("error"))
                            error = obj["error"].ToString();

                        if (obj.ContainsKey("error_description"))
                            error_description = obj["error_description"].ToString();

                        if (obj.ContainsKey("message"))
                            message = obj["message"].ToString();

                        // Each field is skipped when it matches, ignoring case, the status text or
                        // an earlier field. For example, a 401 with MessageHttp "Unauthorized" and
                        // body {"error":"unauthorized","message":"Token expired"} skips error and
                        // yields "Token expired".
                        if (!string.IsNullOrEmpty(error) && !error.ToLower().Equals(objRet.MessageHttp.ToLower()))
                            objReturnMessage.AppendLine(error);

                        if (!string.IsNullOrEmpty(error_description) && !error_description.ToLower().Equals(objRet.MessageHttp.ToLower()) && !error_description.ToLower().Equals(error.ToLower()))
                            objReturnMessage.AppendLine(error_description);

                        if (!string.IsNullOrEmpty(message) && !message.ToLower().Equals(objRet.MessageHttp.ToLower()) && !message.ToLower().Equals(error.ToLower()) && !message.ToLower().Equals(error_description.ToLower()))
                            objReturnMessage.AppendLine(message);
                    }
                }
            }
            catch (Exception ex)
            {
                // A parse failure is only written to the console. Success, the codes and Data keep
                // the values set above.
                Console.WriteLine(ex.Message);
            }

            // Trim removes the trailing newline that AppendLine adds. When nothing was gathered,
            // the result is an empty string.
            objRet.MessageException = objReturnMessage.ToString()?.Trim();
        }

        /// <summary>
        /// Marks the result as failed with a 500 code and fixed text, whatever the exception type,
        /// and keeps ex.Message in MessageException. The 500 is set here, not received from a
        /// server.
        /// </summary>
        private void SetReturnException(ResultModel objRet, Exception ex)
        {
            if (objRet == null)
                objRet = new ResultModel();

            objRet.Success = false;
            objRet.CodeHttp = HttpStatusCode.InternalServerError;
            objRet.MessageHttp = "Internal API error";
            objRet.MessageException = ex.Message;
        }

        /// <summary>
        /// Finds the field named by value.ToString() and returns its first DescriptionAttribute. It
        /// falls back to ToString() for members without the attribute, or for values that match no
        /// single named member, because fi is then null. For example, StatusStartPedido.CANCEL
        /// gives "cancel".
        /// </summary>
        private string GetEnumDescription(Enum value)
        {
            System.Reflection.FieldInfo fi = value.GetType().GetField(value.ToString());
            DescriptionAttribute[] attributes = (DescriptionAttribute[])(fi?.GetCustomAttributes(typeof(DescriptionAttribute), false));
            if (attributes != null && attributes.Length > 0)
            {
                return attributes[0].Description;
            }
            else
            {
                return value.ToString();
            }
        }

        #endregion

        #region Events

        /// <summary>
        /// Evento disparado a cada consulta de novos pedidos pelo AutoGetNewOrders
        /// </summary>
        public event AutoGetNewOrdersEventHandler AutoGetNewOrders;

        /// <summary>
        /// Evento disparado a cada consulta de pedidos cancelados pelo AutoGetCanceledOrders
        /// </summary>
        public event AutoGetCanceledOrdersEventHandler AutoGetCanceledOrders;

        /// <summary>
        /// The null-conditional invoke makes a round with no subscribers do nothing. Handlers run
        /// on the polling loop's thread-pool thread, and the next round waits until they return.
        /// </summary>
        protected virtual void OnAutoGetNewOrders(ResultModel resultModel)
        {
            AutoGetNewOrders?.Invoke(resultModel);
        }

        protected virtual void OnAutoGetCanceledOrders(ResultModel resultModel)
        {
            AutoGetCanceledOrders?.Invoke(resultModel);
        }

        /// <summary>
        /// Liga método para consultar a todo momento novos pedidos
        /// </summary>
        public void StartAutoGetNewOrders()
        {
            // Returns early while the flag is set, so a second Start during a running loop does
            // not launch another one.
            if (BusyAutoGetNewOrders) return;
            BusyAutoGetNewOrders = true;
            // Interlocked.Increment gives this loop a generation that no earlier loop holds. The
            // loop re-reads the field with Volatile.Read before each round.
            int generation = System.Threading.Interlocked.Increment(ref _newOrdersGeneration);

            Task.Run(() =>
            {
                Console.WriteLine("StartAutoGetNewOrders");
                // Stop only clears the flag; the loop exits after the current request and up to a
                // 45 second sleep, and a Start in that window makes the old loop exit when it next
                // checks its generation.
                while (BusyAutoGetNewOrders && generation == System.Threading.Volatile.Read(ref _newOrdersGeneration))
                {
                    ResultModel resultModel = GetNewOrders();
                    OnAutoGetNewOrders(resultModel);
                    // The wait follows each round, so the first request goes out immediately after
                    // Start.
                    System.Threading.Thread.Sleep(TimeSpan.FromSeconds(45));
                }
            });
        }

        /// <summary>
        /// Liga método para consultar a todo momento novos pedidos cancelados
        /// </summary>
        public void StartAutoGetCanceledOrders()
        {
            if (BusyAutoGetCanceledOrders) return;
            BusyAutoGetCanceledOrders = true;
            // Uses the same generation scheme as StartAutoGetNewOrders, with its own flag and
            // counter, so the two loops start and stop independently.
            int generation = System.Threading.Interlocked.Increment(ref _canceledOrdersGeneration);

            Task.Run(() =>
            {
                Console.WriteLine("StartAutoGetCanceledOrders");
                while (BusyAutoGetCanceledOrders && generation == System.Threading.Volatile.Read(ref _canceledOrdersGeneration))
                {
                    ResultModel resultModel = GetCanceledOrders();
                    OnAutoGetCanceledOrders(resultModel);
                    System.Threading.Thread.Sleep(TimeSpan.FromSeconds(45));
                }
            });
        }

        /// <summary>
        /// Desliga método para consultar a todo momento novos pedidos
        /// </summary>
        public void StopAutoGetNewOrders()
        {
            // Does not wait for the loop to finish. If Stop lands during a request, that round
            // still raises its event once more before the loop exits.
            BusyAutoGetNewOrders = false;
            Console.WriteLine("StopAutoGetNewOrders");
        }

        /// <summary>
        /// Desliga método para consultar a todo momento novos pedidos cancelados
        /// </summary>
        public void StopAutoGetCanceledOrders()
        {
            // Works like StopAutoGetNewOrders, applied to the canceled-orders loop.
            BusyAutoGetCanceledOrders = false;
            Console.WriteLine("StopAutoGetCanceledOrders");
        }

        #endregion
    }
}
