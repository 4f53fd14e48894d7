/*
 * Wraps a REST merchant API in synchronous methods that each return a ResultModel instead of
 * throwing. Each call that needs authorization builds a new RestClient and request from URL_BASE
 * and the bearer token stored in the shared ConfigModel. When TokenIsValid reads the response as a
 * rejected token, the method calls GetToken, which exchanges the stored refresh token or
 * authorization code for new tokens, writes them back into the config and raises
 * TokenRefreshedEvents; the loop then resends the request. SetReturnRequest turns each response
 * into the result by checking its status against the codes that method accepts, and
 * SetReturnException records thrown exceptions. A background poller started by
 * StartAutoGetNewOrdersEvents fetches order events every 30 seconds and passes each result to
 * AutoGetNewOrdersEvents until StopAutoGetNewOrdersEvents clears its flag.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Net;
using System.Reflection;
using System.Text;
using System.Threading;
using System.Threading.Tasks;
using IFood.API.Enums;
using IFood.API.IFoodModels;
using IFood.API.Models;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using RestSharp;

namespace IFood.API.Controllers
{
    public class ServiceController
    {
        // A setting, so the client can be pointed at another server (a stand-in on 127.0.0.1).
        public static string URL_BASE { get; set; } = "https://merchant-api.ifood.com.br/";
        /// <summary>
        /// Path segments placed after the service prefix ("order/", "merchant/", "catalog/",
        /// "authentication/"). Most endpoints hard-code one of these; only the catalog, category
        /// and paged product listings use the configured _apiVersion.
        /// </summary>
        private const string URL_API_V1 = "v1.0/";
        private const string URL_API_V2 = "v2.0/";

        private const string OAUTH_CONTENT_TYPE = "application/json";
        private const string OAUTH_TOKEN_NAME_PARAM = "Authorization";
        private const string OAUTH_TOKEN_PREFIX = "Bearer ";
        
        private const string GRANT_TYPE_AUTHORIZATION_CODE = "authorization_code";
        private const string GRANT_TYPE_REFRESH_TOKEN = "refresh_token";
        private const string GRANT_TYPE_CLIENT_CREDENTIALS = "client_credentials";

        /// <summary>
        /// One of the two credential pairs below goes into clientId/clientSecret in the
        /// constructor. They are sent with every token request and, for the client id only, with
        /// the user-code request.
        /// </summary>
        private const string PROD_CLIENTID = "YOUR_PROD_CLIENT_ID";
        private const string PROD_CLIENTSECRET = "YOUR_PROD_CLIENT_SECRET";

        private const string TEST_CLIENTID = "YOUR_TEST_CLIENT_ID";
        private const string TEST_CLIENTSECRET = "YOUR_TEST_CLIENT_SECRET";

        /// <summary>
        /// Raised by GetToken after a successful token response, with the raw JSON body as data, so
        /// a caller can persist the new tokens. It runs on whatever thread made the call, including
        /// the background polling task.
        /// </summary>
        public delegate void TokenRefreshedHandler(object sender, string data);
        public event TokenRefreshedHandler TokenRefreshedEvents;

        private string clientId;
        private string clientSecret;
        /// <summary>
        /// Either "v1.0/" or "v2.0/", chosen once in the constructor. Changing mApiVersionCardapio
        /// later does not update it.
        /// </summary>
        private string _apiVersion;

        /// <summary>
        /// Shared mutable state: every request reads Token and MerchantId from here at send time,
        /// and GetToken overwrites Token and RefreshToken. The caller's ConfigModel instance is
        /// therefore updated in place.
        /// </summary>
        private ConfigModel Config { get; set; }
        /// <summary>
        /// Read by the polling loop on each pass. It is set by StartAutoGetNewOrdersEvents and
        /// cleared by StopAutoGetNewOrdersEvents.
        /// </summary>
        public bool BusyAutoGetNewOrdersEvents { get; private set; }
        public ApiVersionCardapio mApiVersionCardapio { get; set; }

        /// <summary>
        /// The homologation flag selects the test credential pair; otherwise the production pair is
        /// kept. Any menu API version other than V2 maps to "v1.0/".
        /// </summary>
        public ServiceController(ConfigModel config)
        {
            Config = config;
            clientId = PROD_CLIENTID;
            clientSecret = PROD_CLIENTSECRET;

            if (config.AmbienteHomologacao)
            {
                clientId = TEST_CLIENTID;
                clientSecret = TEST_CLIENTSECRET;
            }

            mApiVersionCardapio = config.ApiVersionCardapio;
            if (config.ApiVersionCardapio == ApiVersionCardapio.V2)
                _apiVersion = URL_API_V2;
            else
                _apiVersion =  URL_API_V1;
        }

        /// <summary>
        /// Requests a token and, only if the status is 200, copies accessToken and refreshToken
        /// from the JSON body into Config. Each field is copied only when present, so a response
        /// without refreshToken keeps the previous refresh token. Every authorized method calls
        /// this when its token is rejected, and the returned result becomes that method's result if
        /// the refresh fails.
        /// </summary>
        public ResultModel GetToken()
        {
            ResultModel objRet = new ResultModel();
            try
            {
                IRestResponse response = GetResponseToken();
                SetReturnRequest(objRet, response, HttpStatusCode.OK);

                if (objRet.Sucess)
                {
                    // A 200 response whose body is not a JSON object throws here. The catch then
                    // rewrites the result as failed with code "0", although Data still holds the
                    // body.
                    JObject JSON = JObject.Parse(objRet.Data);
                    if (JSON["accessToken"] != null)
                    {
                        Config.Token = JSON["accessToken"].ToString();
                    }
                    if (JSON["refreshToken"] != null)
                    {
                        Config.RefreshToken = JSON["refreshToken"].ToString();
                    }

                    // The event fires only after Config has been updated, so handlers already see
                    // the new token there.
                    if(TokenRefreshedEvents != null){
                        TokenRefreshedEvents(this, objRet.Data);
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(objRet, ex);
            }
            return objRet;
        }

        /// <summary>
        /// Posts form-encoded fields to the OAuth token endpoint. The grant type depends on whether
        /// a refresh token is already stored; the client credentials and the stored authorization
        /// code and verifier are added in both cases.
        /// </summary>
        private IRestResponse GetResponseToken()
        {
            string url = URL_BASE + "authentication/" + URL_API_V1 + "/oauth/token";

            var client = new RestClient(url);
            var request = new RestRequest(Method.POST);
            request.AddHeader("Accept", OAUTH_CONTENT_TYPE);
            request.AddHeader("Content-Type", "application/x-www-form-urlencoded");

            // An empty or null RefreshToken means no token has been issued yet, so the
            // authorization-code grant is used. After the first successful GetToken, later calls
            // switch to the refresh grant.
            if (!string.IsNullOrEmpty(Config.RefreshToken))
            {
                request.AddParameter("refreshToken", Config.RefreshToken);
                request.AddParameter("grantType", GRANT_TYPE_REFRESH_TOKEN);
            }
            else 
            {
                request.AddParameter("grantType", GRANT_TYPE_AUTHORIZATION_CODE);
            }

            request.AddParameter("clientId", clientId);
            request.AddParameter("clientSecret", clientSecret);
            request.AddParameter("authorizationCode", Config.AutorizationCode);
            request.AddParameter("authorizationCodeVerifier", Config.AutorizationCodeVerifier);

            return client.Execute(request);
        }

        /// <summary>
        /// Returns false only for a 401 that looks like a rejected token: a WWW-Authenticate header
        /// naming invalid_credential or invalid_token, or a body containing one of the listed
        /// phrases. Any other response, including other 401s, a null response and every non-401
        /// error, returns true. A true result ends the caller's loop, and the response is then
        /// judged by its status code alone.
        /// </summary>
        private bool TokenIsValid(IRestResponse response)
        {
            if (response != null)
            {
                if (response.StatusCode == HttpStatusCode.Unauthorized)
                {
                    // The header name is matched exactly and case-sensitively, so a header sent
                    // with different casing is not examined here; only the body checks below then
                    // apply.
                    Parameter authenticate = response.Headers.Where(w => w.Name.Equals("WWW-Authenticate")).FirstOrDefault();
                    if (authenticate != null)
                    {
                        if (authenticate.Value.ToString().Contains("invalid_credential") || authenticate.Value.ToString().Contains("invalid_token"))
                        {
                            return false;
                        }
                    }

                    // These are substring checks on the raw body. A 401 body such as
                    // {"message":"Bad token"} is enough to trigger a token refresh.
                    if (response.Content.Contains("Bad token"))
                    {
                        return false;
                    }
                    if (response.Content.Contains("invalid_token"))
                    {
                        return false;
                    }
                    if (response.Content.Contains("invalid_token"))
                    {
                        return false;
                    }

                    if (response.Content.Contains("Invalid signature"))
                    {
                        return false;
                    }
                }
            }
            return true;
        }
        /// <summary>
        /// Polls for new order events in the FOOD category. As in every authorized method here, the
        /// loop sends the request with the current Config.Token. If TokenIsValid rejects the
        /// response, GetToken runs and the loop sends again with the new token; if the refresh
        /// fails, its failed result is returned. Example: an expired token returns a 401 whose
        /// WWW-Authenticate header contains invalid_token, GetToken stores a new token, and the
        /// second pass returns 200.
        /// </summary>
        public ResultModel GetNewOrdersEvents()
        {
            ResultModel objRet = new ResultModel();

            // A process-wide setting that stays in effect after this method returns, so later
            // connections made through ServicePointManager also use TLS 1.2.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;

            try
            {
                while (true)
                {
                    // "%3A" is the percent-encoded colon, so the path segment is "events:polling".
                    string url = URL_BASE + "order/" + URL_API_V1 + "events%3Apolling";

                    var client = new RestClient(url);
                    var request = new RestRequest(Method.GET);
                    // The header is built inside the loop so that a retry picks up the token
                    // GetToken just stored in Config.
                    var authorization = OAUTH_TOKEN_PREFIX + Config.Token;
                    request.AddHeader(OAUTH_TOKEN_NAME_PARAM, authorization);

                    request.AddParameter("categories", "FOOD");

                    IRestResponse response = client.Execute(request);
                    if (TokenIsValid(response))
                    {
                        // A 404 counts as success here as well as 200, so callers get Sucess true
                        // with whatever body the 404 carried.
                        SetReturnRequest(objRet, response, HttpStatusCode.OK, HttpStatusCode.NotFound);
                        break;
                    }
                    else
                    {
                        // The failed token result replaces objRet, so the caller sees the token
                        // endpoint's status and message rather than the original 401.
                        objRet = GetToken();
                        if (!objRet.Sucess)
                        {
                            break;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(objRet, ex);
            }

            return objRet;
        }

        /// <summary>
        /// Builds a JSON array of objects with one "id" key each. For ids "a" and "b" it sends
        /// [{"id":"a"},{"id":"b"}]; with no arguments it sends [].
        /// </summary>
        public ResultModel SetOrdersEventsReceived(params string[] eventsIds)
        {
            List<Dictionary<string, string>> listIds = new List<Dictionary<string, string>>();
            foreach (var id in eventsIds)
            {
                listIds.Add(new Dictionary<string, string>()
                {
                    {"id", id}
                });
            }

            return SetOrdersEventsReceivedJson(JsonConvert.SerializeObject(listIds));
        }

        /// <summary>
        /// Posts the caller's JSON unchanged as the acknowledgment body. Both 200 and 202 count as
        /// success; the token refresh and retry works as in GetNewOrdersEvents.
        /// </summary>
        public ResultModel SetOrdersEventsReceivedJson(string eventsJson)
        {
            ResultModel objRet = new ResultModel();
            try
            {
                while (true)
                {
                    string url = URL_BASE + "order/" + URL_API_V1 + "events/acknowledgment";

                    var client = new RestClient(url);
                    var request = new RestRequest(Method.POST);
                    var authorization = OAUTH_TOKEN_PREFIX + Config.Token;
                    request.AddHeader("Content-Type", OAUTH_CONTENT_TYPE);
                    request.AddHeader(OAUTH_TOKEN_NAME_PARAM, authorization);
                    // With ParameterType.RequestBody, RestSharp uses the parameter name as the
                    // body's content type, which is why the JSON content type string is passed as
                    // the name.
                    request.AddParameter(OAUTH_CONTENT_TYPE, eventsJson, ParameterType.RequestBody);

                    IRestResponse response = client.Execute(request);
                    if (TokenIsValid(response))
                    {
                        SetReturnRequest(objRet, response, HttpStatusCode.OK, HttpStatusCode.Accepted);
                        break;
                    }
                    else
                    {
                        objRet = GetToken();
                        if (!objRet.Sucess)
                        {
                            break;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(objRet, ex);
            }
            return objRet;
        }
        /// <summary>
        /// Fetches one order by its id and accepts only 200. The id is appended to the path as
        /// given, so an empty id requests the bare orders path.
        /// </summary>
        public ResultModel GetOrderDetails(string orderReferenceId)
        {
            ResultModel objRet = new ResultModel();
            try
            {
                while (true)
                {
                    string url = URL_BASE + "order/" + URL_API_V1 + "/orders/" + orderReferenceId;

                    var client = new RestClient(url);
                    var request = new RestRequest(Method.GET);
                    var authorization = OAUTH_TOKEN_PREFIX + Config.Token;
                    request.AddHeader(OAUTH_TOKEN_NAME_PARAM, authorization);

                    IRestResponse response = client.Execute(request);

                    if (TokenIsValid(response))
                    {
                        SetReturnRequest(objRet, response, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        objRet = GetToken();
                        if (!objRet.Sucess)
                        {
                            break;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(objRet, ex);
            }
            return objRet;
        }

        /// <summary>
        /// Lists the merchants the token can access; only 200 counts as success.
        /// </summary>
        public ResultModel GetMerchants()
        {
            ResultModel objRet = new ResultModel();
            try
            {
                while (true)
                {
                    string url = URL_BASE + "merchant/" + URL_API_V1 + "/merchants";

                    var client = new RestClient(url);
                    var request = new RestRequest(Method.GET);
                    var authorization = OAUTH_TOKEN_PREFIX + Config.Token;
                    request.AddHeader(OAUTH_TOKEN_NAME_PARAM, authorization);

                    IRestResponse response = client.Execute(request);

                    if (TokenIsValid(response))
                    {
                        SetReturnRequest(objRet, response, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        objRet = GetToken();
                        if (!objRet.Sucess)
                        {
                            break;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(objRet, ex);
            }
            return objRet;
        }
        /// <summary>
        /// Fetches the merchant named by Config.MerchantId, read at send time, so changing the
        /// config between calls changes the target.
        /// </summary>
        public ResultModel GetMerchantsDetails()
        {
            ResultModel objRet = new ResultModel();
            try
            {
                while (true)
                {
                    string url = URL_BASE + "merchant/" + URL_API_V1 + "/merchants/" + Config.MerchantId;

                    var client = new RestClient(url);
                    var request = new RestRequest(Method.GET);
                    var authorization = OAUTH_TOKEN_PREFIX + Config.Token;
                    request.AddHeader(OAUTH_TOKEN_NAME_PARAM, authorization);

                    IRestResponse response = client.Execute(request);

                    if (TokenIsValid(response))
                    {
                        SetReturnRequest(objRet, response, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        objRet = GetToken();
                        if (!objRet.Sucess)
                        {
                            break;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(objRet, ex);
            }
            return objRet;
        }
        /// <summary>
        /// Reads the status of the configured merchant. Only 200 is accepted, and the body is
        /// passed through unparsed in Data.
        /// </summary>
        public ResultModel GetMerchantStatus()
        {
            ResultModel objRet = new ResultModel();
            try
            {
                while (true)
                {
                    string url = URL_BASE + "merchant/" + URL_API_V1 + "/merchants/" + Config.MerchantId + "/status";

                    var client = new RestClient(url);
                    var request = new RestRequest(Method.GET);
                    var authorization = OAUTH_TOKEN_PREFIX + Config.Token;
                    request.AddHeader(OAUTH_TOKEN_NAME_PARAM, authorization);

                    IRestResponse response = client.Execute(request);
                    if (TokenIsValid(response))
                    {
                        SetReturnRequest(objRet, response, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        objRet = GetToken();
                        if (!objRet.Sucess)
                        {
                            break;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(objRet, ex);
            }
            return objRet;
        }
        /// <summary>
        /// Reads the opening hours of the configured merchant; the body is returned unparsed.
        /// </summary>
        public ResultModel GetMerchantOpeningHours()
        {
            ResultModel objRet = new ResultModel();
            try
            {
                while (true)
                {
                    string url = URL_BASE + "merchant/" + URL_API_V1 + "/merchants/" + Config.MerchantId + "/opening-hours";

                    var client = new RestClient(url);
                    var request = new RestRequest(Method.GET);
                    var authorization = OAUTH_TOKEN_PREFIX + Config.Token;
                    request.AddHeader(OAUTH_TOKEN_NAME_PARAM, authorization);

                    IRestResponse response = client.Execute(request);

                    if (TokenIsValid(response))
                    {
                        SetReturnRequest(objRet, response, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        objRet = GetToken();
                        if (!objRet.Sucess)
                        {
                            break;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(objRet, ex);
            }
            return objRet;
        }
        /// <summary>
        /// Lists the interruptions of the configured merchant; only 200 is accepted.
        /// </summary>
        public ResultModel GetMerchantInterruptions()
        {
            ResultModel objRet = new ResultModel();
            try
            {
                while (true)
                {
                    string url = URL_BASE + "merchant/" + URL_API_V1 + "/merchants/" + Config.MerchantId + "/interruptions";

                    var client = new RestClient(url);
                    var request = new RestRequest(Method.GET);
                    var authorization = OAUTH_TOKEN_PREFIX + Config.Token;
                    request.AddHeader(OAUTH_TOKEN_NAME_PARAM, authorization);

                    IRestResponse response = client.Execute(request);

                    if (TokenIsValid(response))
                    {
                        SetReturnRequest(objRet, response, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        objRet = GetToken();
                        if (!objRet.Sucess)
                        {
                            break;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(objRet, ex);
            }
            return objRet;
        }
        /// <summary>
        /// Posts the caller's interruption JSON as the body. Unlike the acknowledgment call, no
        /// Content-Type header is added; the body parameter name supplies the JSON type.
        /// </summary>
        public ResultModel SetMerchantInterruptions(string interruptionJson)
        {
            ResultModel objRet = new ResultModel();
            try
            {
                while (true)
                {
                    string url = URL_BASE + "merchant/" + URL_API_V1 + "/merchants/" + Config.MerchantId + "/interruptions";

                    var client = new RestClient(url);
                    var request = new RestRequest(Method.POST);
                    var authorization = OAUTH_TOKEN_PREFIX + Config.Token;
                    request.AddHeader(OAUTH_TOKEN_NAME_PARAM, authorization);
                    request.AddParameter(OAUTH_CONTENT_TYPE, interruptionJson, ParameterType.RequestBody);

                    IRestResponse response = client.Execute(request);

                    if (TokenIsValid(response))
                    {
                        SetReturnRequest(objRet, response, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        objRet = GetToken();
                        if (!objRet.Sucess)
                        {
                            break;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(objRet, ex);
            }
            return objRet;
        }
        /// <summary>
        /// Deletes one interruption by id with a DELETE request, and only a 200 reply counts as
        /// success.
        /// </summary>
        public ResultModel DeleteMerchantInterruption(string interruptionId)
        {
            ResultModel objRet = new ResultModel();
            try
            {
                while (true)
                {
                    string url = URL_BASE + "merchant/" + URL_API_V1 + "/merchants/" + Config.MerchantId + "/interruptions/" + interruptionId;

                    var client = new RestClient(url);
                    var request = new RestRequest(Method.DELETE);
                    var authorization = OAUTH_TOKEN_PREFIX + Config.Token;
                    request.AddHeader(OAUTH_TOKEN_NAME_PARAM, authorization);

                    IRestResponse response = client.Execute(request);

                    if (TokenIsValid(response))
                    {
                        SetReturnRequest(objRet, response, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        objRet = GetToken();
                        if (!objRet.Sucess)
                        {
                            break;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(objRet, ex);
            }
            return objRet;
        }
        /// <summary>
        /// Takes a JSON array of shifts, wraps it with StoreId set to the configured merchant, and
        /// PUTs the re-serialized model. Because parsing happens inside the try, JSON that does not
        /// fit List&lt;ShiftModel&gt; ends as a failed result with code "0" and no request is sent.
        /// </summary>
        public ResultModel SetMerchantOpeningHours(string openingHoursJson)
        {
            ResultModel objRet = new ResultModel();
            try
            {
                while (true)
                {
                    string url = URL_BASE + "merchant/" + URL_API_V1 + "/merchants/" + Config.MerchantId + "/opening-hours";

                    var client = new RestClient(url);
                    var request = new RestRequest(Method.PUT);
                    var authorization = OAUTH_TOKEN_PREFIX + Config.Token;

                    // Deserializing and re-serializing means fields that ShiftModel does not
                    // declare are dropped from what is sent.
                    var openingHoursModel = new OpeningHoursModel
                    {
                        StoreId = Config.MerchantId,
                        Shifts = JsonConvert.DeserializeObject<List<ShiftModel>>(openingHoursJson)
                    };
                    
                    var openingHours = JsonConvert.SerializeObject(openingHoursModel);

                    request.AddHeader(OAUTH_TOKEN_NAME_PARAM, authorization);
                    request.AddParameter(OAUTH_CONTENT_TYPE, openingHours, ParameterType.RequestBody);

                    IRestResponse response = client.Execute(request);

                    if (TokenIsValid(response))
                    {
                        SetReturnRequest(objRet, response, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        objRet = GetToken();
                        if (!objRet.Sucess)
                        {
                            break;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(objRet, ex);
            }
            return objRet;
        }
        /// <summary>
        /// Posts an order state change with no body. The action comes from the enum's Description
        /// text, and only 202 counts as success.
        /// </summary>
        public ResultModel SetOrderStatus(string orderReferenceId, StatusOrderEdit status)
        {
            ResultModel objRet = new ResultModel();
            try
            {
                while (true)
                {
                    // Uses the Description attribute when the enum member has one, otherwise the
                    // member name, so the path segment can differ from the C# name.
                    string _status = GetEnumDescription(status);

                    string url = URL_BASE + "order/" + URL_API_V1;

                    var client = new RestClient(url);
                    var request = new RestRequest(Method.POST);
                    var authorization = OAUTH_TOKEN_PREFIX + Config.Token;
                    // The base URL ends in "v1.0/" and Resource supplies the rest, giving e.g.
                    // "order/v1.0/orders/{id}/{action}".
                    request.Resource = "orders/" + orderReferenceId + "/" + _status;
                    request.AddHeader("accept", "*/*");
                    request.AddHeader("Content-Type", OAUTH_CONTENT_TYPE);
                    request.AddHeader(OAUTH_TOKEN_NAME_PARAM, authorization);

                    IRestResponse response = client.Execute(request);

                    if (TokenIsValid(response))
                    {
                        SetReturnRequest(objRet, response, HttpStatusCode.Accepted);
                        break;
                    }
                    else
                    {
                        objRet = GetToken();
                        if (!objRet.Sucess)
                        {
                            break;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(objRet, ex);
            }
            return objRet;
        }
        /// <summary>
        /// Posts a cancellation-related action for an order; the action path comes from the
        /// Description of statusCancellation. A JSON body is sent only for REQUEST_CANCELATION;
        /// other values post with no body. Only 202 counts as success.
        /// </summary>
        public ResultModel SetOrderCancellation(string orderReferenceId, StatusOrderCancellation statusCancellation, CancellationRequestedCode cancellationRequestedCode = CancellationRequestedCode.C801, string details = "")
        {
            ResultModel objRet = new ResultModel();
            try
            {
                while (true)
                {
                    string url = URL_BASE + "order/" + URL_API_V1;

                    var client = new RestClient(url);
                    var request = new RestRequest(Method.POST);
                    var authorization = OAUTH_TOKEN_PREFIX + Config.Token;

                    string _statusCancellation = GetEnumDescription(statusCancellation);

                    request.Resource = "orders/" + orderReferenceId + "/" + _statusCancellation;
                    request.AddHeader("accept", "*/*");
                    request.AddHeader("Content-Type", OAUTH_CONTENT_TYPE);
                    request.AddHeader(OAUTH_TOKEN_NAME_PARAM, authorization);

                    if (statusCancellation == StatusOrderCancellation.REQUEST_CANCELATION)
                    {
                        // The code is sent as the enum member's integer value turned into a
                        // string, not as its name.
                        Dictionary<string, string> data = new Dictionary<string, string>
                        {{"cancellationCode", ((int) cancellationRequestedCode).ToString()},
                        };
                        // A details text is included only with code C801, the default. With any
                        // other code, the details argument is ignored.
                        if (cancellationRequestedCode == CancellationRequestedCode.C801)
                        {
                            data.Add("details", details);
                        }
                        request.AddParameter(OAUTH_CONTENT_TYPE, JsonConvert.SerializeObject(data), ParameterType.RequestBody);
                    }

                    IRestResponse response = client.Execute(request);

                    if (TokenIsValid(response))
                    {
                        // A 200 reply is treated as a failure here, since only 202 is listed.
                        SetReturnRequest(objRet, response, HttpStatusCode.Accepted);
                        break;
                    }
                    else
                    {
                        objRet = GetToken();
                        if (!objRet.Sucess)
                        {
                            break;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(objRet, ex);
            }
            return objRet;
        }
        /// <summary>
        /// Lists the cancellation reasons available for one order; only 200 is accepted.
        /// </summary>
        public ResultModel GetCancellationReasonsByOrder(string orderReferenceId)
        {
            ResultModel objRet = new ResultModel();
            try
            {
                while (true)
                {
                    string url = URL_BASE + "order/" + URL_API_V1 + "orders/" + orderReferenceId + "/cancellationReasons";

                    var client = new RestClient(url);
                    var request = new RestRequest(Method.GET);
                    var authorization = OAUTH_TOKEN_PREFIX + Config.Token;
                    request.AddHeader(OAUTH_TOKEN_NAME_PARAM, authorization);

                    IRestResponse response = client.Execute(request);

                    if (TokenIsValid(response))
                    {
                        SetReturnRequest(objRet, response, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        objRet = GetToken();
                        if (!objRet.Sucess)
                        {
                            break;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(objRet, ex);
            }
            return objRet;
        }
        /// <summary>
        /// Requests a user code using only the client id and no bearer token, so there is no token
        /// check or retry: the loop body always runs once and breaks. Only 202 counts as success.
        /// </summary>
        public ResultModel GetUserCode()
        {
            ResultModel objRet = new ResultModel();
            try
            {
                while (true)
                {
                    string url = URL_BASE + "authentication/" + URL_API_V1;

                    var client = new RestClient(url);
                    var request = new RestRequest(Method.POST);
                    request.Resource = "oauth/userCode";
                    request.AddHeader("accept", OAUTH_CONTENT_TYPE);
                    request.AddHeader("Content-Type", "application/x-www-form-urlencoded");
                    request.AddParameter("clientId", clientId);

                    IRestResponse response = client.Execute(request);

                    SetReturnRequest(objRet, response, HttpStatusCode.Accepted);
                    break;
                }
            }
            catch (Exception ex)
            {
                SetReturnException(objRet, ex);
            }
            return objRet;
        }
        /// <summary>
        /// PUTs a status body for the configured merchant. The status is sent as the enum member
        /// name, not its Description, and only 202 counts as success.
        /// </summary>
        public ResultModel SetMerchantStatus(StatusDisponibilidade status, string reason = "")
        {
            ResultModel objRet = new ResultModel();
            try
            {
                while (true)
                {
                    string url = URL_BASE + "order/" + URL_API_V1;

                    var client = new RestClient(url);
                    var request = new RestRequest(Method.PUT);
                    var authorization = OAUTH_TOKEN_PREFIX + Config.Token;
                    request.Resource = Config.MerchantId + "/statuses";
                    request.AddHeader("Content-Type", OAUTH_CONTENT_TYPE);
                    request.AddHeader(OAUTH_TOKEN_NAME_PARAM, authorization);

                    Dictionary<string, string> data = new Dictionary<string, string>();
                    data.Add("status", status.ToString());

                    // "reason" is added only for UNAVAILABLE; for any other status the reason
                    // argument is ignored.
                    if (status == StatusDisponibilidade.UNAVAILABLE)
                        data.Add("reason", reason);

                    request.AddParameter(OAUTH_CONTENT_TYPE, JsonConvert.SerializeObject(data), ParameterType.RequestBody);

                    IRestResponse response = client.Execute(request);

                    if (TokenIsValid(response))
                    {
                        SetReturnRequest(objRet, response, HttpStatusCode.Accepted);
                        break;
                    }
                    else
                    {
                        objRet = GetToken();
                        if (!objRet.Sucess)
                        {
                            break;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(objRet, ex);
            }
            return objRet;
        }
        /// <summary>
        /// PATCHes one product's status by putting the product id in the path, with a body like
        /// {"status":"UNAVAILABLE"}. The status is the enum name and only 200 counts as success.
        /// </summary>
        public ResultModel SetProductStatus(StatusDisponibilidade status, string productId)
        {
            ResultModel objRet = new ResultModel();
            try
            {
                while (true)
                {
                    string url = URL_BASE + "catalog/" + URL_API_V1;

                    var client = new RestClient(url);
                    var request = new RestRequest(Method.PATCH);
                    var authorization = OAUTH_TOKEN_PREFIX + Config.Token;
                    request.Resource = "/merchants/" + (Config.MerchantId) + "/products/" + productId + "/status";

                    request.AddHeader("accept", "*/*");
                    request.AddHeader("Content-Type", OAUTH_CONTENT_TYPE);
                    request.AddHeader(OAUTH_TOKEN_NAME_PARAM, authorization);

                    Dictionary<string, string> data = new Dictionary<string, string>();
                    data.Add("status", status.ToString());

                    request.AddParameter(OAUTH_CONTENT_TYPE, JsonConvert.SerializeObject(data), ParameterType.RequestBody);

                    IRestResponse response = client.Execute(request);
                    if (TokenIsValid(response))
                    {
                        SetReturnRequest(objRet, response, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        objRet = GetToken();
                        if (!objRet.Sucess)
                        {
                            break;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(objRet, ex);
            }
            return objRet;
        }
        /// <summary>
        /// The v2 form of the product status call puts the product in the body rather than the path
        /// and always uses "v2.0/", whatever the configured menu version. Success here is 202, not
        /// 200 as in the v1 call.
        /// </summary>
        public ResultModel SetProductStatusV2(StatusDisponibilidade status, string productId)
        {
            ResultModel objRet = new ResultModel();
            try
            {
                while (true)
                {
                    string url = URL_BASE + "catalog/" + URL_API_V2;

                    var client = new RestClient(url);
                    var request = new RestRequest(Method.PATCH);
                    var authorization = OAUTH_TOKEN_PREFIX + Config.Token;
                    request.Resource = "/merchants/" + (Config.MerchantId) + "/products/status";

                    request.AddHeader("accept", "*/*");
                    request.AddHeader("Content-Type", OAUTH_CONTENT_TYPE);
                    request.AddHeader(OAUTH_TOKEN_NAME_PARAM, authorization);


                    // Serialized by AddJsonBody as a one-element array, e.g.
                    // [{"status":"AVAILABLE","productId":"p1"}], so a single request covers one
                    // product.
                    var body = new List<object>() {
                            new {
                                      status = status.ToString(),
                                      productId = productId
                            
                                  }
                                        };

                    request.AddJsonBody(body);

                    IRestResponse response = client.Execute(request);
                    if (TokenIsValid(response))
                    {
                        // The v1 form accepts 200 here, so the two status calls cannot share a
                        // success check.
                        SetReturnRequest(objRet, response, HttpStatusCode.Accepted);
                        break;
                    }
                    else
                    {
                        objRet = GetToken();
                        if (!objRet.Sucess)
                        {
                            break;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(objRet, ex);
            }
            return objRet;
        }
        /// <summary>
        /// PATCHes the price of the product named by externalCode for the configured merchant only.
        /// The price is sent as the caller's string, not as a number, and only 202 counts as
        /// success.
        /// </summary>
        public ResultModel SetProductPrice(string externalCode, string price, string startDate = "")
        {
            ResultModel objRet = new ResultModel();
            try
            {
                while (true)
                {
                    string url = URL_BASE + "catalog/" + URL_API_V1;

                    var client = new RestClient(url);
                    var request = new RestRequest(Method.PATCH);
                    var authorization = OAUTH_TOKEN_PREFIX + Config.Token;
                    request.Resource = "/merchants/" + (Config.MerchantId) + "/products/" + externalCode + "/price";

                    request.AddHeader("Content-Type", OAUTH_CONTENT_TYPE);
                    request.AddHeader(OAUTH_TOKEN_NAME_PARAM, authorization);

                    Dictionary<string, object> data = new Dictionary<string, object>();
                    data.Add("merchantIds", new string[] { Config.MerchantId });
                    data.Add("price", price);
                    // An empty startDate is still sent, as "startDate":"", rather than being left
                    // out.
                    data.Add("startDate", startDate);

                    request.AddParameter(OAUTH_CONTENT_TYPE, JsonConvert.SerializeObject(data), ParameterType.RequestBody);

                    IRestResponse response = client.Execute(request);


                    if (TokenIsValid(response))
                    {
                        SetReturnRequest(objRet, response, HttpStatusCode.Accepted);
                        break;
                    }
                    else
                    {
                        objRet = GetToken();
                        if (!objRet.Sucess)
                        {
                            break;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(objRet, ex);
            }
            return objRet;
        }
        /// <summary>
        /// Lists the categories of one catalog and uses the configured _apiVersion, so the same
        /// call goes to v1.0 or v2.0 depending on the constructor setting.
        /// </summary>
        public ResultModel GetCategories(string catalogId)
        {
            ResultModel objRet = new ResultModel();
            try
            {
                while (true)
                {
                    string url = URL_BASE + "catalog/" + _apiVersion;

                    var client = new RestClient(url);
                    var request = new RestRequest(Method.GET);
                    var authorization = OAUTH_TOKEN_PREFIX + Config.Token;
                    request.Resource = "merchants/" + Config.MerchantId + "/catalogs/" + catalogId + "/categories";

                    request.AddHeader(OAUTH_TOKEN_NAME_PARAM, authorization);

                    IRestResponse response = client.Execute(request);

                    if (TokenIsValid(response))
                    {
                        SetReturnRequest(objRet, response, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        objRet = GetToken();
                        if (!objRet.Sucess)
                        {
                            break;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(objRet, ex);
            }
            return objRet;
        }
        /// <summary>
        /// Lists the configured merchant's catalogs under the configured API version; only 200 is
        /// accepted.
        /// </summary>
        public ResultModel GetCatalogs()
        {
            ResultModel objRet = new ResultModel();
            try
            {
                while (true)
                {
                    string url = URL_BASE + "catalog/" + _apiVersion;

                    var client = new RestClient(url);
                    var request = new RestRequest(Method.GET);
                    var authorization = OAUTH_TOKEN_PREFIX + Config.Token;
                    request.Resource = "merchants/" + Config.MerchantId + "/catalogs";

                    request.AddHeader(OAUTH_TOKEN_NAME_PARAM, authorization);

                    IRestResponse response = client.Execute(request);

                    if (TokenIsValid(response))
                    {
                        SetReturnRequest(objRet, response, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        objRet = GetToken();
                        if (!objRet.Sucess)
                        {
                            break;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(objRet, ex);
            }
            return objRet;
        }
        /// <summary>
        /// Always uses v1.0. The resource starts with the merchant id directly, giving
        /// "catalog/v1.0/{merchantId}/menus/categories/{categoryId}".
        /// </summary>
        public ResultModel GetProductsByCategory(string categoryId)
        {
            ResultModel objRet = new ResultModel();
            try
            {
                while (true)
                {
                    string url = URL_BASE + "catalog/" + URL_API_V1;

                    var client = new RestClient(url);
                    var request = new RestRequest(Method.GET);
                    var authorization = OAUTH_TOKEN_PREFIX + Config.Token;
                    request.Resource = (Config.MerchantId) + "/menus/categories/" + categoryId;

                    request.AddHeader(OAUTH_TOKEN_NAME_PARAM, authorization);

                    IRestResponse response = client.Execute(request);

                    if (TokenIsValid(response))
                    {
                        SetReturnRequest(objRet, response, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        objRet = GetToken();
                        if (!objRet.Sucess)
                        {
                            break;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(objRet, ex);
            }
            return objRet;
        }
        /// <summary>
        /// Collects every product by asking for pages of 100 starting at page 1 and appending each
        /// page's elements. The loop ends on the first page whose count field is 0, so at least one
        /// extra request is made after the last non-empty page. Unlike the other methods, the
        /// failure status of each page is not checked before its Data is deserialized.
        /// </summary>
        public List<ProductModel> GetProducts()
        {
            bool chegouNoFimDaPaginacao = false;
            int page = 1;
            int limit = 100;
            List<ProductModel> AllProducts = new List<ProductModel>();

            while (!chegouNoFimDaPaginacao)
            {
                ResultModel objRet = GetProducts(limit, page);

                ResultPaginateModel<ProductModel> objModel = JsonConvert.DeserializeObject<ResultPaginateModel<ProductModel>>(objRet.Data);
                // The page with count 0 is still added below, so its elements, if any, also end up
                // in the list.
                if (objModel.count == 0)
                    chegouNoFimDaPaginacao = true;
                AllProducts.AddRange(objModel.elements);

                page++;
            }
            return AllProducts;
        }

        /// <summary>
        /// Fetches one page of products under the configured API version, with limit and page sent
        /// as query parameters, e.g. limit=100&amp;page=3.
        /// </summary>
        public ResultModel GetProducts(int limit, int page)
        {
            ResultModel objRet = new ResultModel();
            try
            {
                while (true)
                {
                    string url = URL_BASE + "catalog/" + _apiVersion;

                    var client = new RestClient(url);
                    var request = new RestRequest(Method.GET);
                    var authorization = OAUTH_TOKEN_PREFIX + Config.Token;
                    request.Resource = "merchants/" + (Config.MerchantId) + "/products";

                    request.AddHeader(OAUTH_TOKEN_NAME_PARAM, authorization);

                    request.AddParameter("limit", limit);
                    request.AddParameter("page", page);

                    IRestResponse response = client.Execute(request);

                    if (TokenIsValid(response))
                    {
                        SetReturnRequest(objRet, response, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        objRet = GetToken();
                        if (!objRet.Sucess)
                        {
                            break;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(objRet, ex);
            }
            return objRet;
        }
        
        /// <summary>
        /// Lists pizza items for the configured merchant; always v1.0 and only 200 accepted.
        /// </summary>
        public ResultModel GetPizzas()
        {
            ResultModel objRet = new ResultModel();
            try
            {
                while (true)
                {
                    string url = URL_BASE + "catalog/" + URL_API_V1;

                    var client = new RestClient(url);
                    var request = new RestRequest(Method.GET);
                    var authorization = OAUTH_TOKEN_PREFIX + Config.Token;
                    request.Resource = "merchants/" + Config.MerchantId + "/pizzas";

                    request.AddHeader(OAUTH_TOKEN_NAME_PARAM, authorization);

                    IRestResponse response = client.Execute(request);

                    if (TokenIsValid(response))
                    {
                        SetReturnRequest(objRet, response, HttpStatusCode.OK);
                        break;
                    }
                    else
                    {
                        objRet = GetToken();
                        if (!objRet.Sucess)
                        {
                            break;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                SetReturnException(objRet, ex);
            }
            return objRet;
        }

        /// <summary>
        /// Fills objRet in place from a response: HTTP code, status text and raw body are always
        /// copied. Sucess is true only when the status appears in listSucess, so each caller
        /// decides what counts as success (e.g. 200 and 404 for polling, 202 alone for order
        /// actions). On failure, it builds MessageException from the transport error and the body's
        /// error fields.
        /// </summary>
        private void SetReturnRequest(ResultModel objRet, IRestResponse response, params HttpStatusCode[] listSucess)
        {
            if (objRet == null)
            {
                objRet = new ResultModel();
            }

            // Stores the numeric status as text, e.g. 202 becomes "202".
            objRet.CodeHttp = ((int)response.StatusCode).ToString() ?? "";
            objRet.MessageHttp = response.StatusDescription;
            objRet.Data = response.Content;

            bool isSucess = false;

            // With an empty list no status can match, so the result is always a failure.
            foreach (var item in listSucess)
            {
                if (response.StatusCode == item)
                {
                    isSucess = true;
                }
            }

            objRet.Sucess = isSucess;

            var errorMessage = new StringBuilder();

            try
            {
                // Error details are collected only for failures; on success MessageException ends
                // up as an empty string.
                if (!objRet.Sucess)
                {
                    if (string.IsNullOrEmpty(objRet.MessageHttp))
                        objRet.MessageHttp = "Internal API error";

                    if (response.ErrorException != null)
                    {
                        if (!string.IsNullOrEmpty(response.ErrorException.Message))
                        {
                            errorMessage.AppendLine(response.ErrorException.Message);
                        }
                    }

                    // JObject.Parse throws for a non-object body such as HTML or a JSON array. The
                    // empty catch below then keeps only what was already appended, so
                    // MessageException holds at most the transport error text.
                    if (!string.IsNullOrEmpty(objRet.Data))
                    {
                        JObject objJson = JObject.Parse(objRet.Data);

                        string error = "";
                        string error_description = "";
                        string message = "";

                        if (objJson["error"] != null)
                            error = objJson["error"].ToString();

                        if (objJson["error_description"] != null)
                            error_description = objJson["error_description"].ToString();

                        if (objJson["message"] != null)
                            message = objJson["message"].ToString();

                        // Each field is added only if it differs, ignoring case, from the status
                        // text and from the fields before it. Example: MessageHttp "Unauthorized",
                        // error "unauthorized", error_description "Token expired", message "Token
                        // expired" gives just "Token expired".
                        if (!string.IsNullOrEmpty(error) && !error.ToLower().Equals(objRet.MessageHttp.ToLower()))
                            errorMessage.AppendLine(error);

                        if (!string.IsNullOrEmpty(error_description) && !error_description.ToLower().Equals(objRet.MessageHttp.ToLower()) && !error_description.ToLower().Equals(error.ToLower()))
                            errorMessage.AppendLine(error_description);

                        if (!string.IsNullOrEmpty(message) && !message.ToLower().Equals(objRet.MessageHttp.ToLower()) && !message.ToLower().Equals(error.ToLower()) && !message.ToLower().Equals(error_description.ToLower()))
                            errorMessage.AppendLine(message);
                    }
                }
            }
            catch (Exception)
            {
            }

            // Trimming removes the trailing newline that AppendLine leaves after the last line.
            objRet.MessageException = errorMessage.ToString()?.Trim();
        }

        /// <summary>
        /// Marks the result as failed with code "0" and stores the exception message. Data is not
        /// cleared, so a body copied before the exception stays readable.
        /// </summary>
        private void SetReturnException(ResultModel objRet, Exception ex)
        {
            if (objRet == null)
            {
                objRet = new ResultModel();
            }

            objRet.Sucess = false;
            objRet.CodeHttp = "0";
            objRet.MessageHttp = "Internal API error";
            objRet.MessageException = ex.Message;
        }

        /// <summary>
        /// Looks up the enum field with the same name as the value and returns its first
        /// Description text, or the plain name if there is none. A value that matches no declared
        /// member, such as an undefined number, has no field, so its ToString() text is returned.
        /// </summary>
        private string GetEnumDescription(Enum value)
        {
            FieldInfo fi = value.GetType().GetField(value.ToString());
            DescriptionAttribute[] attributes = (DescriptionAttribute[])(fi != null ? fi.GetCustomAttributes(typeof(DescriptionAttribute), false) : null);

            if (attributes != null && attributes.Length > 0)
                return attributes[0].Description;
            else
                return value.ToString();
        }
        #region AUTORELOAD EVENTS
        public delegate void AutoGetNewOrdersEventsEventHandler(ResultModel resultModel);
        public event AutoGetNewOrdersEventsEventHandler AutoGetNewOrdersEvents;

        /// <summary>
        /// Passes one polling result to subscribers, including failed results, so handlers must
        /// check Sucess.
        /// </summary>
        protected virtual void OnAutoGetNewOrdersEvents(ResultModel resultModel)
        {
            if (AutoGetNewOrdersEvents != null)
            {
                AutoGetNewOrdersEvents(resultModel);
            }
        }

        /// <summary>
        /// Starts one background loop unless the busy flag is already set, so repeated calls while
        /// it runs do nothing. Each pass polls, raises the event with the result and then waits 30
        /// seconds.
        /// </summary>
        public void StartAutoGetNewOrdersEvents()
        {
            if (BusyAutoGetNewOrdersEvents)
                return;

            BusyAutoGetNewOrdersEvents = true;

            // Runs on a thread-pool task, so AutoGetNewOrdersEvents handlers and any token refresh
            // triggered by the poll run off the caller's thread.
            Task.Factory.StartNew(() =>
            {
                Console.WriteLine("StartAutoGetNewOrdersEvents");

                // The flag is checked only before each poll, so after Stop the loop can still
                // finish a poll, raise one more event and sleep up to 30 seconds before it exits.
                while (BusyAutoGetNewOrdersEvents)
                {
                    var objRet = GetNewOrdersEvents();
                    OnAutoGetNewOrdersEvents(objRet);
                    // A fixed 30-second gap after each poll, so the cycle time is 30 seconds plus
                    // the time the request takes.
                    Thread.Sleep(TimeSpan.FromSeconds(30));
                }
            });
        }

        /// <summary>
        /// Only clears the flag and does not wait; the running loop notices on its next check.
        /// </summary>
        public void StopAutoGetNewOrdersEvents()
        {
            BusyAutoGetNewOrdersEvents = false;
            Console.WriteLine("StopAutoGetNewOrdersEvents");
        }
        #endregion
    }


}
