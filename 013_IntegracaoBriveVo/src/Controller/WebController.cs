/*
 * Sends HTTP requests through RestSharp and keeps one process-wide bearer token for them. For
 * requests that need the token, REQUISICAO checks its expiry. If it is expired, REQUISICAO fetches
 * a new one under a lock, checks again inside, and copies the result into the ConfigModel and
 * TokenManager. Headers, query parameters and a JSON or form body are added next, and the result
 * goes into a RespostaModel. Token requests pass through REQUISICAO with UtilizaToken false, so
 * fetching a token never recurses.
 */
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;
using IntegracaoBriveVo.Models.BriveVo.Authentication;
using Newtonsoft.Json;
using System;
using System.Collections.Specialized;
using System.Net;

namespace IntegracaoBriveVo.Controller
{
    using System.Net.Security;
    using System.Runtime.InteropServices;
    using System.Security.Cryptography.X509Certificates;
    using RestSharp.Authenticators;
    using RestSharp.Deserializers;

    /// <summary>
    /// Not exposed to COM. All state below is static and shared by every caller in the process.
    /// </summary>
    [ComVisible(false)]
    internal static class WebController
    {
        private static bool _PausaParaGeracaoDoToken { get; set; } = false;

        private static bool _IniciadaAVerificacaoToken { get; set; } = false;


        /// <summary>
        /// The current bearer token. It is null after LimparToken until the next fetch.
        /// </summary>
        private static string _Token
        {
            get;
            set;
        }

        /// <summary>
        /// Compared against DateTime.Now in TokenValido. The default DateTime.MinValue makes the
        /// first token-using request fetch a token.
        /// </summary>
        private static DateTime _TokenValidade { get; set; }

        /// <summary>
        /// Guards token fetching, so concurrent requests that see an expired token trigger a single
        /// fetch.
        /// </summary>
        private static object LockDeSeguranca = new object();


        /// <summary>
        /// With limparCabecalho true (the default), any headers the caller put in CabecalhoHTTP are
        /// discarded. Every completed call returns a RespostaModel, including non-2xx statuses. A
        /// WebException becomes code 999, and other exceptions are rethrown.
        /// </summary>
        public static RespostaModel REQUISICAO(ConfigModel config, RequisicaoModel requisicao, bool attrAsFormFields = false, bool limparCabecalho = true)
        {
            var resposta = new RespostaModel();
            // A null or empty UrlBase falls back to config.StoreUrl.
            if (string.IsNullOrEmpty(requisicao.UrlBase))
                requisicao.UrlBase = config.StoreUrl;


            // With limparCabecalho false, the caller must supply CabecalhoHTTP for token-using
            // requests, because Add is called on it below.
            if (limparCabecalho)
            {
                if (requisicao.CabecalhoHTTP != null)
                    requisicao.CabecalhoHTTP.Clear();
                else
                    requisicao.CabecalhoHTTP = new NameValueCollection();
            }

            // When UtilizaToken is false, no Authorization header is added. Token requests depend
            // on this.
            if (requisicao.UtilizaToken)
            {
                if (!TokenValido())
                {
                    // Double-checked locking. Another thread may have refreshed the token while
                    // this one waited, so validity is tested again inside the lock.
                    lock (LockDeSeguranca)
                    {

                        if (!TokenValido())
                        {
                            // Capturando Novo Token
                            CapturarToken(config);

                            // Reached only when CapturarToken succeeds, since it throws otherwise.
                            // The caller's config receives the new token and expiry.
                            config.Token = _Token;
                            config.TokenValidade = _TokenValidade;

                            // UpdateToken writes the same values back through SetToken and raises
                            // TokenChangedIntegracao. Its handlers run while this lock is held.
                            var tokenManager = new API.Util.TokenManager();
                            tokenManager.UpdateToken(_Token, _TokenValidade);
                        }

                        // Added inside the lock, so the token read is the one just checked or
                        // fetched.
                        requisicao.CabecalhoHTTP.Add("Authorization", $"Bearer {_Token}");
                    }
                }
                else
                    requisicao.CabecalhoHTTP.Add("Authorization", $"Bearer {_Token}");
            }


            try
            {
                Console.WriteLine("----------------------------------------");
                Console.WriteLine("REQUISIÇÃO URL/ENDPOINT");
                Console.WriteLine(requisicao.UrlBase);
                Console.WriteLine(requisicao.Metodo.ToString() + " - " + requisicao.EndPoint);

                // Sets the process-wide protocol list on every call, allowing TLS 1.0, 1.1 and
                // 1.2.
                System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls | SecurityProtocolType.Tls11 | SecurityProtocolType.Tls12;

                // A new client is built for each request, and its timeouts are set further down.
                var restClient = new RestSharp.RestClient(requisicao.UrlBase);
                // Casts Metodo to RestSharp.Method by numeric value, so each Metodo value must
                // match the intended RestSharp method numerically.
                var restRequest = new RestSharp.RestRequest(requisicao.EndPoint, (RestSharp.Method)requisicao.Metodo);

                // ------------------------------------------------------------------
                // ------------------------------------------------------------------
                // ADICIONAR CABEÇALHOS - HEADER - SE EXISTIR - OAUTH2 TOKEN
                if (requisicao.CabecalhoHTTP != null)
                {
                    Console.WriteLine("REQUISIÇÃO HEADER");
                    foreach (string cabecalho in requisicao.CabecalhoHTTP.AllKeys)
                    {
                        var value = requisicao.CabecalhoHTTP[cabecalho];
                        restRequest.AddHeader(cabecalho, value);
                        // The Authorization value is masked in console output, and other header
                        // values are printed as they are.
                        Console.WriteLine("Key: " + cabecalho + " Value: " + (cabecalho == "Authorization" ? "***" : value));
                    }
                }


                if (requisicao.ParametrosURL != null)
                {
                    Console.WriteLine("PARÂMETOS URL");
                    foreach (string cabecalho in requisicao.ParametrosURL.AllKeys)
                    {
                        var value = requisicao.ParametrosURL[cabecalho];
                        restRequest.AddQueryParameter(cabecalho, value);
                        Console.WriteLine("Key: " + cabecalho + " Value: " + value);
                    }
                }

                // The JSON string is sent as the raw request body with a UTF-8 JSON content type.
                if (requisicao.JSONRequisicao != null)
                {
                    restRequest.AddParameter("application/json; charset=UTF-8", requisicao.JSONRequisicao, RestSharp.ParameterType.RequestBody);
                    Console.WriteLine("REQUISIÇÃO JSON");
                    Console.WriteLine(requisicao.JSONRequisicao);
                }

                // Form requests get a form-urlencoded Content-Type and one parameter per key. Only
                // client_secret is masked in the console.
                if (requisicao.FORMRequisicao != null)
                {
                    Console.WriteLine("REQUISIÇÃO FORM-URLENCODED");
                    restRequest.AddParameter("Content-Type", "application/x-www-form-urlencoded; charset=UTF-8", RestSharp.ParameterType.HttpHeader);

                    foreach (string cabecalho in requisicao.FORMRequisicao.AllKeys)
                    {
                        var value = requisicao.FORMRequisicao[cabecalho];
                        restRequest.AddParameter(cabecalho, value);
                        Console.WriteLine("Key: " + cabecalho + " Value: " + (cabecalho == "client_secret" ? "***" : value));
                    }
                }
                else
                {
                    // Without form data, JSON Content-Type and Accept headers are added even when
                    // there is no body.
                    restRequest.AddParameter("Content-Type", "application/json", RestSharp.ParameterType.HttpHeader);
                    restRequest.AddParameter("Accept", "application/json", RestSharp.ParameterType.HttpHeader);
                }

                // Adicionando Device_Id
                restRequest.AddHeader("device_id", config.DeviceID);


                // config.Timeout sets both the overall timeout and the read/write timeout, which
                // RestSharp takes in milliseconds.
                restClient.Timeout = config.Timeout;
                restClient.ReadWriteTimeout = config.Timeout;

                // RestSharp's Execute returns HTTP error statuses and transport failures in the
                // response instead of throwing. A transport failure shows up as StatusCode 0 with
                // ErrorMessage set.
                RestSharp.IRestResponse response = restClient.Execute(restRequest);


                Console.WriteLine("RESPOSTA CONTENT:");
                Console.WriteLine(response.Content);

                Console.WriteLine("RESPOSTA STATUSCODE:");
                Console.WriteLine(response.StatusCode);

                // Status 0 means no HTTP response arrived, so the transport error text is used. A
                // 500 gets a fixed message, and any other code, such as 401 or 404, is reported as
                // OK, so callers must check CodigoHTTP themselves.
                resposta.CodigoHTTP = (int)response.StatusCode;
                if (resposta.CodigoHTTP == 0)
                    resposta.Mensagem = response.ErrorMessage;
                else if (resposta.CodigoHTTP == 500)
                    resposta.Mensagem = "Erro 500";
                else
                    resposta.Mensagem = "OK";

                // The response body is kept raw. Below, any body that contains the text Access
                // Token moves the expiry back a day, so the next token-using request fetches a new
                // token.
                resposta.RespJSON = response.Content.ToString();


                // FAZENDO VALIDAÇÃO POIS O TOKEN É REVOGADO APÓS O REVOGAR DO DEVICE
                // NESSE CASO É FORÇADO A REVALIDAR O TOKEN O MAIS RÁPIDO POSSÍVEL
                if(response.Content.ToString().Contains("Access Token"))
                    _TokenValidade = DateTime.Now.AddDays(-1);

                return resposta;
            }
            catch (WebException e)
            {
                // 999 marks a WebException raised here. It differs from the 0 used when RestSharp
                // reports a transport failure in the response.
                resposta.CodigoHTTP = 999;
                resposta.Mensagem = e.Message;
                return resposta;
            }
            catch (Exception e)
            {
                // Any other exception is printed and rethrown to the caller.
                Console.WriteLine(e.Message);
                throw;
            }
        }


        private static void TesteRequest()
        {
        }


        /// <summary>
        /// On code 1, stores the fetched token and expiry in the static fields. On any other code
        /// it throws with the server's human text, and REQUISICAO lets that exception propagate out
        /// of its lock.
        /// </summary>
        private static void CapturarToken(ConfigModel Configuracoes)
        {
            RespostaToken respostaToken = GetToken(Configuracoes);
            if (respostaToken.code == 1) // SUCESSO
            {
                _TokenValidade = respostaToken.data.DataHoraExpiracaoToken;
                _Token = respostaToken.data.token;
                _PausaParaGeracaoDoToken = false;
            }
            else
            {
                throw new Exception(respostaToken.human);
            }
        }

        /// <summary>
        /// Requests a token with the OAuth2 client_credentials grant sent as form fields. Every
        /// outcome becomes a RespostaToken, and HTTP or API errors are returned rather than thrown.
        /// </summary>
        private static RespostaToken GetToken(ConfigModel Configuracoes)
        {
            RequisicaoModel requisicao = new RequisicaoModel();
            requisicao.UrlBase = Configuracoes.StoreUrl;
            requisicao.Metodo = Method.POST;
            requisicao.EndPoint = Configuracoes.TokenEndPoint;
            // Must stay false. Otherwise the token request would try to fetch a token itself and
            // recurse.
            requisicao.UtilizaToken = false;
            requisicao.FORMRequisicao = new NameValueCollection();
            requisicao.FORMRequisicao.Add("grant_type", "client_credentials");
            requisicao.FORMRequisicao.Add("client_id", Configuracoes.ClientID);
            requisicao.FORMRequisicao.Add("client_secret", Configuracoes.ClientSecret);


            // The third argument is attrAsFormFields. limparCabecalho keeps its default of true,
            // so the headers start empty.
            RespostaModel resposta = REQUISICAO(Configuracoes, requisicao, false);

            Models.BriveVo.Authentication.RespostaToken respToken = new RespostaToken();

            // Any status other than 200, including 0 and 999, produces an invalid result that
            // carries the transport message.
            if (resposta.CodigoHTTP != 200) // Resposta diferente de OK
            {
                respToken.valido = false;
                respToken.message = resposta.Mensagem;
                respToken.human = "Erro ao Acessar o WebService. Mensagem do Servidor: " + resposta.Mensagem;
                return respToken;
            }

            else // Resposta OK
            {
                RespostaGeneric resp = new RespostaGeneric();
                // Parsed into the generic shape first, to read code before deserializing the full
                // token response.
                resp = (RespostaGeneric)JSONController.ConverterParaObjeto(resposta.RespJSON.ToString(), resp);


                // Code 1 is success, and 64 gets a fixed message about the device link. Any other
                // code passes the server's message and human text through.
                if (resp.code == 1) // OK
                {
                    // Sucesso
                    respToken = (RespostaToken)JSONController.ConverterParaObjeto(resposta.RespJSON.ToString(), respToken);
                    respToken.valido = true;
                    return respToken;
                }
                else if(resp.code == 64)
                {
                    respToken.valido = false;
                    respToken.message = resp.message;
                    respToken.human = "O Mireria não está vinculado a um dispositivo no Brivevo, favor entrar em contato com o suporte";
                    respToken.message = "O Mireria não está vinculado a um dispositivo no Brivevo, favor entrar em contato com o suporte";
                    return respToken;
                }
                else
                {
                    respToken.valido = false;
                    respToken.message = resp.message;
                    respToken.human = resp.human;
                    return respToken;
                }

            }
        }

        /// <summary>
        /// Treats the token as expired 10 seconds early; for example, a 12:00:00 expiry counts as
        /// invalid from 11:59:50 local time.
        /// </summary>
        private static bool TokenValido()
        {
            if (DateTime.Now.AddSeconds(10) >= _TokenValidade)
                return false;
            else
                return true;
        }

        /// <summary>
        /// Forces the next token-using request to fetch a token. It uses UtcNow while TokenValido
        /// compares with Now, but a day in the past is expired under either clock.
        /// </summary>
        public static void LimparToken()
        {
            _Token = null;
            _TokenValidade = DateTime.UtcNow.AddDays(-1);
        }

        /// <summary>
        /// Called by TokenManager. Nothing is validated, so a past expiry only makes the next
        /// request fetch a token again.
        /// </summary>
        internal static void SetToken(string token, DateTime validade)
        {
            _Token = token;
            _TokenValidade = validade;
        }

        /// <summary>
        /// Returns string.Empty instead of an expired token. Expired here includes the 10-second
        /// margin of TokenValido.
        /// </summary>
        internal static string ReturnToken()
        {
            if (TokenValido())
                return _Token;
            else
                return string.Empty;
        }

        /// <summary>
        /// DateTime.MinValue signals a token that is expired or not yet fetched.
        /// </summary>
        public static DateTime ReturnTokenValidade()
        {
            if (TokenValido())
                return _TokenValidade;
            else
                return DateTime.MinValue;
        }

    }
}
