/*
 * Wraps an HTTP API for order events, orders, merchants and menu items. Each request method builds
 * one RestSharp request against the base URL and access token that the constructor picks from
 * ConfigModel.AmbienteHomologacao. Every call takes the same path: send the request, check the
 * response with TokenIsValid, then fill a fresh ResultModel through SetReturnRequest. That result
 * is marked successful only for the status codes the method lists, and the raw body is kept in
 * Data. Exceptions raised while building or sending are turned into a failed result by
 * SetReturnException, so these methods return a ResultModel instead of throwing.
 * StartAutoGetNewOrders polls GetNewOrders on a background task and raises AutoGetNewOrders with
 * each result until StopAutoGetNewOrders clears the shared BusyAutoGetNewOrders flag.
 */
using Newtonsoft.Json.Linq;
using PedeAi.Api.Enums;
using PedeAi.Api.Models;
using PedeAi.Api.Models.PedeAiModels.Events;
using PedeAi.Api.Models.PedeAiModels.Merchants;
using PedeAi.Api.Models.PedeAiModels.Orders;
using RestSharp;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Text;
using System.Threading;
using System.Threading.Tasks;

namespace PedeAi.Api.Controller
{
    public class ServiceController
    {
        /// <summary>
        /// Read only in the constructor, so assigning a new value later affects only controllers
        /// created afterwards; it is chosen when AmbienteHomologacao is true.
        /// </summary>
        public static string UrlHomologacao { get; set; } = "https://pdv.sandbox.pede.ai";
        /// <summary>
        /// Counterpart of UrlHomologacao, used when AmbienteHomologacao is false; it is also read
        /// only at construction.
        /// </summary>
        public static string UrlProducao { get; set; } = "https://pdv.pede.ai";
        
        /// <summary>
        /// Base address fixed by the constructor and given to every RestClient built here;
        /// GetMerchant instead appends its full path to it.
        /// </summary>
        private string _webserviceUrl;

        private const string WEBSERVICE_URL = "https://pdv.sandbox.pede.ai";
        
        /// <summary>
        /// Kept by reference, so later changes to its MerchantId are seen by later calls. Most
        /// requests trim MerchantId, so a null id throws and comes back as a failed ResultModel.
        /// </summary>
        private ConfigModel _configModel { get; set; }

        /// <summary>
        /// Shared by the caller's thread and the polling task: StartAutoGetNewOrders sets it, the
        /// loop runs while it stays true, and StopAutoGetNewOrders clears it.
        /// </summary>
        public bool BusyAutoGetNewOrders
        {
            get; private set;
        }

        /// <summary>
        /// Sent as the x-access-token header on every request; the constructor overwrites this
        /// initial value in both branches, so it always matches the chosen environment.
        /// </summary>
        private string _accessToken = "YOUR_SANDBOX_ACCESS_TOKEN";

        public delegate void AutoGetNewOrdersEventHandler(ResultModel resultModel);
        /// <summary>
        /// Raised on the polling task's thread-pool thread, not on the thread that called
        /// StartAutoGetNewOrders, so handlers that touch UI state need to marshal back themselves.
        /// </summary>
        public event AutoGetNewOrdersEventHandler AutoGetNewOrders;

        #region CONSTRUTOR

        public ServiceController(ConfigModel Config)
        {
            _configModel = Config;
            // URL and token are picked together from the same flag, so the two always belong to
            // one environment.
            if (_configModel.AmbienteHomologacao)
            {
                _webserviceUrl = UrlHomologacao;
                _accessToken = "YOUR_SANDBOX_ACCESS_TOKEN";
            }
            else
            {
                _webserviceUrl = UrlProducao;
                _accessToken = "YOUR_PRODUCTION_ACCESS_TOKEN";
            }
        }
        #endregion

        #region EVENTOS

        /// <summary>
        /// Reads pending events for the configured merchant through GET api/v1/events with
        /// merchant_id as a query parameter; only 200 counts as success, and the JSON stays
        /// unparsed in Data.
        /// </summary>
        public ResultModel GetNewOrders()
        {
            ResultModel resultModel = new ResultModel();
            try
            {
                // The loop finishes in one pass. A valid token breaks after filling the result,
                // and a rejected token finds Success still false on the fresh ResultModel and
                // breaks too, returning Success false with CodeHttp, Data and messages unset.
                while (true)
                {
                    // A new RestClient is built on every call, so nothing is reused between
                    // requests.
                    var client = new RestClient(_webserviceUrl);
                    var request = new RestRequest($"api/v1/events", Method.GET);
                    // Trim strips surrounding whitespace, so a configured " 123 " is sent as
                    // merchant_id=123.
                    request.AddQueryParameter("merchant_id", _configModel.MerchantId.Trim());
                    request.AddHeader("x-access-token", _accessToken);
                    IRestResponse response = client.Execute(request);
                    if (this.TokenIsValid(response))
                    {
                        SetReturnRequest(resultModel, response, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        if (resultModel.Success)
                            continue;
                        else
                            break;
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(resultModel, ex);
            }
            return resultModel;
        }

        #endregion

        #region PEDIDO

        /// <summary>
        /// Reads one order whose reference id fills the {id} path segment; success only on 200.
        /// </summary>
        public ResultModel GetOrderDetails(string pedidoReferenceId)
        {
            ResultModel resultModel = new ResultModel();
            try
            {
                while (true)
                {
                    var client = new RestClient(_webserviceUrl);
                    // Doubled braces in the interpolated string produce a literal {id}, which
                    // AddUrlSegment then replaces; id "42" gives api/v1/orders/42.
                    var request = new RestRequest($"api/v1/orders/{{id}}", Method.GET);
                    request.AddUrlSegment("id", pedidoReferenceId);
                    request.AddHeader("x-access-token", _accessToken);
                    IRestResponse response = client.Execute(request);
                    if (this.TokenIsValid(response))
                    {
                        SetReturnRequest(resultModel, response, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        if (resultModel.Success)
                            continue;
                        else
                            break;
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(resultModel, ex);
            }
            return resultModel;
        }

        /// <summary>
        /// Confirms an event with POST api/v1/events/{id}/confirm; either 204 or 200 counts as
        /// success, because SetReturnRequest accepts any listed code.
        /// </summary>
        private ResultModel SetOrderAccept(string ReferenceId)
        {
            ResultModel resultModel = new ResultModel();
            try
            {
                while (true)
                {
                    var client = new RestClient(_webserviceUrl);
                    var request = new RestRequest($"api/v1/events/{{id}}/confirm", Method.POST);
                    request.AddUrlSegment("id", ReferenceId);
                    request.AddHeader("x-access-token", _accessToken);
                    IRestResponse response = client.Execute(request);
                    if (this.TokenIsValid(response))
                    {
                        SetReturnRequest(resultModel, response, HttpStatusCode.NoContent, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        if (resultModel.Success)
                            continue;
                        else
                            break;
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(resultModel, ex);
            }
            return resultModel;
        }

        /// <summary>
        /// REFUSE sends PUT .../statuses/refuse with the reason as a form parameter. UPDATE sends
        /// PUT .../statuses/advance and adds a JSON body only when driverCall is true. Either 204
        /// or 200 means success.
        /// </summary>
        public ResultModel SetOrderStatus(string pedidoReferenceId, StatusStartPedido status, string reason = "", bool driverCall = false)
        {
            ResultModel resultModel = new ResultModel();
            try
            {
                while (true)
                {
                    var client = new RestClient(_webserviceUrl);
                    // Placeholder that both branches below replace, one for each of the enum's two
                    // members.
                    RestRequest request = new RestRequest();
                    if (status == StatusStartPedido.REFUSE)
                    {
                        request = new RestRequest($"api/v1/orders/{{id}}/statuses/refuse", Method.PUT);
                        request.AddHeader("content-type", "application/x-www-form-urlencoded");
                        // With the default argument an empty reason parameter is still sent.
                        request.AddParameter("reason", reason);
                    }
                    else if (status == StatusStartPedido.UPDATE)
                    {
                        request = new RestRequest($"api/v1/orders/{{id}}/statuses/advance", Method.PUT);
                        if (driverCall)
                        {
                            // Raw JSON body holding the drive_call key; without driverCall the
                            // advance request carries no body.
                            request.AddParameter("application/json", "{\"drive_call\" : true}", ParameterType.RequestBody);
                        }
                    }
                    // Added after the branches so that it applies to whichever request was built.
                    request.AddUrlSegment("id", pedidoReferenceId);
                    request.AddHeader("x-access-token", _accessToken);
                    IRestResponse response = client.Execute(request);

                    if (this.TokenIsValid(response))
                    {
                        SetReturnRequest(resultModel, response, HttpStatusCode.NoContent, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        if (resultModel.Success)
                            continue;
                        else
                            break;
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(resultModel, ex);
            }
            return resultModel;
        }

        #endregion

        #region MERCADO

        /// <summary>
        /// LojaFechada: true|false
        /// </summary>
        public ResultModel SetStoreStatus(bool LojaFechada)
        {
            // Sends PUT .../temporarily-closed with body {"is_closed": LojaFechada}, so true marks
            // the store closed and false reopens it; only 200 is success.
            ResultModel resultModel = new ResultModel();
            try
            {
                while (true)
                {
                    var client = new RestClient(_webserviceUrl);
                    var request = new RestRequest("api/v1/merchants/{merchant_id}/temporarily-closed", Method.PUT);
                    request.AddUrlSegment("merchant_id", _configModel.MerchantId.Trim());
                    request.AddHeader("x-access-token", _accessToken);
                    request.AddHeader("content-type", "application/json");
                    request.AddJsonBody(new { is_closed = LojaFechada });
                    IRestResponse response = client.Execute(request);
                    if (this.TokenIsValid(response))
                    {
                        SetReturnRequest(resultModel, response, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        if (resultModel.Success)
                            continue;
                        else
                            break;
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(resultModel, ex);
            }
            return resultModel;
        }

        /// <summary>
        /// Reads this merchant's record. Unlike the other methods, the whole path is joined onto
        /// the client's base URL and the request names no resource, so the trimmed MerchantId is
        /// placed in the URL as-is rather than through AddUrlSegment.
        /// </summary>
        public ResultModel GetMerchant()
        {
            ResultModel resultModel = new ResultModel();
            try
            {
                while (true)
                {
                    var client = new RestClient(_webserviceUrl + "/api/v1/merchants/" + _configModel.MerchantId.Trim());
                    RestRequest request = new RestRequest(Method.GET);
                    request.AddHeader("accept", "application/json");
                    request.AddHeader("x-access-token", _accessToken);
                    IRestResponse response = client.Execute(request);
                    if (this.TokenIsValid(response))
                    {
                        SetReturnRequest(resultModel, response, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        if (resultModel.Success)
                            continue;
                        else
                            break;
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(resultModel, ex);
            }
            return resultModel;
        }

        /// <summary>
        /// Sends no merchant id, only the access token header; success on 200.
        /// </summary>
        public ResultModel GetMerchants()
        {
            ResultModel resultModel = new ResultModel();
            try
            {
                while (true)
                {
                    var client = new RestClient(_webserviceUrl);
                    var request = new RestRequest($"api/v1/merchants", Method.GET);
                    request.AddHeader("x-access-token", _accessToken);
                    IRestResponse response = client.Execute(request);
                    if (this.TokenIsValid(response))
                    {
                        SetReturnRequest(resultModel, response, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        if (resultModel.Success)
                            continue;
                        else
                            break;
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(resultModel, ex);
            }
            return resultModel;
        }

        #endregion

        #region PRODUTOS

        /// <summary>
        /// Sets an item's availability through the path: ToString().ToLower() turns
        /// StatusDisponibilidade.UNAVAILABLE into .../availability/unavailable. The item is
        /// addressed by externalCodeId, and only 200 counts as success.
        /// </summary>
        public ResultModel SetProductStatus(StatusDisponibilidade status, string externalCodeId)
        {
            ResultModel resultModel = new ResultModel();
            try
            {
                while (true)
                {
                    var client = new RestClient(_webserviceUrl);
                    var request = new RestRequest($"api/v1/merchants/{{merchant_id}}/items/{{item_id}}/availability/{{status}}", Method.PUT);
                    request.AddUrlSegment("merchant_id", _configModel.MerchantId.Trim());
                    request.AddUrlSegment("item_id", externalCodeId);
                    request.AddUrlSegment("status", status.ToString().ToLower());
                    request.AddHeader("x-access-token", _accessToken);
                    IRestResponse response = client.Execute(request);
                    if (this.TokenIsValid(response))
                    {
                        SetReturnRequest(resultModel, response, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        if (resultModel.Success)
                            continue;
                        else
                            break;
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(resultModel, ex);
            }
            return resultModel;
        }

        /// <summary>
        /// Sends the new price for the item's sizes. Only 204 counts as success here, so a 200
        /// reply is reported with Success false.
        /// </summary>
        public ResultModel SetProductPrice(string externalCodeId, decimal price)
        {
            ResultModel resultModel = new ResultModel();
            try
            {
                while (true)
                {
                    var client = new RestClient(_webserviceUrl);
                    var request = new RestRequest($"api/v1/merchants/{{merchant_id}}/items/{{item_id}}/sizes", Method.PUT);
                    request.AddUrlSegment("merchant_id", _configModel.MerchantId.Trim());
                    request.AddUrlSegment("item_id", externalCodeId);
                    request.AddHeader("x-access-token", _accessToken);
                    // Builds {"sizes":[{"price":price}]} with a single entry and no size id; price
                    // 12.5m serialises as {"sizes":[{"price":12.5}]}.
                    Dictionary<string, object> body = new Dictionary<string, object>();
                    Dictionary<string, object> size = new Dictionary<string, object>();
                    List<Dictionary<string, object>> sizes = new List<Dictionary<string, object>>();

                    size.Add("price", price);
                    sizes.Add(size);
                    body.Add("sizes", sizes);

                    request.AddJsonBody(body);

                    IRestResponse response = client.Execute(request);
                    if (this.TokenIsValid(response))
                    {
                        SetReturnRequest(resultModel, response, HttpStatusCode.NoContent);
                        break;
                    }
                    else
                    {
                        if (resultModel.Success)
                            continue;
                        else
                            break;
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(resultModel, ex);
            }
            return resultModel;
        }

        /// <summary>
        /// Lists the configured merchant's items with GET .../items; success on 200 with the raw
        /// JSON in Data.
        /// </summary>
        public ResultModel GetMenus()
        {
            ResultModel resultModel = new ResultModel();
            try
            {
                while (true)
                {
                    var client = new RestClient(_webserviceUrl);
                    var request = new RestRequest($"api/v1/merchants/{{merchant_id}}/items", Method.GET);
                    request.AddUrlSegment("merchant_id", _configModel.MerchantId.Trim());
                    request.AddHeader("x-access-token", _accessToken);
                    IRestResponse response = client.Execute(request);
                    if (this.TokenIsValid(response))
                    {
                        SetReturnRequest(resultModel, response, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        if (resultModel.Success)
                            continue;
                        else
                            break;
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(resultModel, ex);
            }
            return resultModel;
        }

        /// <summary>
        /// Reads one item whose CodeId fills the item_id segment; success on 200.
        /// </summary>
        public ResultModel GetProductDetail(string CodeId)
        {
            ResultModel resultModel = new ResultModel();
            try
            {
                while (true)
                {
                    var client = new RestClient(_webserviceUrl);
                    var request = new RestRequest($"api/v1/merchants/{{merchant_id}}/items/{{item_id}}", Method.GET);
                    request.AddUrlSegment("merchant_id", _configModel.MerchantId.Trim());
                    request.AddUrlSegment("item_id", CodeId);
                    request.AddHeader("x-access-token", _accessToken);
                    IRestResponse response = client.Execute(request);
                    if (this.TokenIsValid(response))
                    {
                        SetReturnRequest(resultModel, response, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        if (resultModel.Success)
                            continue;
                        else
                            break;
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(resultModel, ex);
            }
            return resultModel;
        }

        #endregion

        #region AUTO-ATUALIZACOES

        protected virtual void OnAutoGetNewOrders(ResultModel resultModel)
        {
            // The null-conditional call skips raising when no handler is attached.
            AutoGetNewOrders?.Invoke(resultModel);
        }

        public void StartAutoGetNewOrders()
        {
            // A call while BusyAutoGetNewOrders is true returns at once, so repeated starts during
            // polling add no second loop.
            if (this.BusyAutoGetNewOrders)
                return;
            this.BusyAutoGetNewOrders = true;
            Task.Run(() =>
            {
                Console.WriteLine("StartAutoGetNewOrders");
                // Each pass calls GetNewOrders, raises the event with its result whether or not it
                // succeeded, then sleeps 40 seconds. The flag is checked again only after the
                // sleep, so a stop takes effect up to 40 seconds later, plus any request still in
                // flight.
                while (this.BusyAutoGetNewOrders)
                {
                    var retorno = this.GetNewOrders();
                    this.OnAutoGetNewOrders(retorno);
                    Thread.Sleep(TimeSpan.FromSeconds(40));
                }
            });
        }

        /// <summary>
        /// Only clears the flag and neither waits for nor cancels the current pass, so one more
        /// AutoGetNewOrders event can arrive if a request was in progress.
        /// </summary>
        public void StopAutoGetNewOrders()
        {
            this.BusyAutoGetNewOrders = false;
            Console.WriteLine("StopAutoGetNewOrders");
        }

        #endregion

        #region AUXILIARES

        private bool TokenIsValid(IRestResponse response)
        {
            // Returns false only for a missing response, or for a 401 whose body contains the
            // exact text "unauthorized" (Contains is case-sensitive). Any other 401 goes on to
            // SetReturnRequest as an ordinary failure.
            if (response != null && response.StatusCode == HttpStatusCode.Unauthorized && response.Content.Contains("unauthorized"))
            {
                return false;
            }
            else
                if (response == null)
                {
                    return false;
                }
            return true;
        }

        private void SetReturnRequest(ResultModel objRet, IRestResponse response, params HttpStatusCode[] listSucess)
        {
            if (objRet == null)
                objRet = new ResultModel();

            // Status, description and raw body are copied whatever the outcome, so failed results
            // still carry the server's body in Data.
            objRet.CodeHttp = response.StatusCode;
            objRet.MessageHttp = response.StatusDescription;
            objRet.Data = response.Content;

            var success = false;
            // Success means the status matches any listed code. SetOrderStatus passes NoContent
            // and OK, so 204 or 200 succeed and 400 fails.
            foreach (var item in listSucess)
                if (response.StatusCode == item)
                    success = true;

            objRet.Success = success;

            StringBuilder sb = new StringBuilder();

            try
            {
                // Error text is built only for failures; on success MessageException ends up as an
                // empty string.
                if (!objRet.Success)
                {
                    if (string.IsNullOrEmpty(objRet.MessageHttp))
                        objRet.MessageHttp = "Internal API error";

                    if (response.ErrorException != null && !string.IsNullOrEmpty(response.ErrorException.Message))
                        sb.AppendLine(response.ErrorException.Message);

                    // The body must be a JSON object: an array, HTML or plain text makes
                    // JObject.Parse throw. The catch below logs that and keeps any text already
                    // appended.
                    if (!string.IsNullOrEmpty(objRet.Data))
                    {
                        var json = JObject.Parse(objRet.Data);

                        string msgCode = "";
                        string msgMessage = "";
                        string msgMessageDetail = "";
                        if (json.ContainsKey("error_code"))
                            msgCode = json["error_code"].ToString();

                        if (json.ContainsKey("message"))
                            msgMessage = json["message"].ToString();

                        // A code or message is added only when it differs, ignoring case, from the
                        // HTTP description and from the other. Description "Bad Request" with body
                        // {"error_code":"bad request","message":"Invalid reason"} leaves
                        // MessageException as "Invalid reason".
                        if (!string.IsNullOrEmpty(msgCode) && !msgCode.ToLower().Equals(objRet.MessageHttp.ToLower()))
                            sb.AppendLine(msgCode);

                        if (!string.IsNullOrEmpty(msgMessage) && !msgMessage.ToLower().Equals(objRet.MessageHttp.ToLower()) && !msgMessage.ToLower().Equals(msgCode.ToLower()) && !msgMessage.ToLower().Equals(msgMessageDetail.ToLower()))
                            sb.AppendLine(msgMessage);
                    }
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine(ex.Message);
            }

            // AppendLine ends each part with a newline and Trim removes the last one, so parts
            // come out newline-separated.
            objRet.MessageException = sb.ToString()?.Trim();
        }

        /// <summary>
        /// Covers exceptions raised while building or sending, such as a null MerchantId. The 500
        /// is assigned here rather than read from a response, and MessageHttp reuses the fixed text
        /// that SetReturnRequest gives blank descriptions.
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
        #endregion
    }
}
