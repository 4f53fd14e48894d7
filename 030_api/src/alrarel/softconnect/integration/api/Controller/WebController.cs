using alrarel.softconnect.integration.api.Models;
using System;
using System.Collections.Specialized;
using System.Net;

namespace alrarel.softconnect.integration.api.Controller
{
    /// <summary>
    /// Sends one request to the gateway (the same shape as IntegracaoBriveVo's WebController); the
    /// token is kept in the ConfigModel and fetched again once it expires.
    /// </summary>
    internal static class WebController
    {
        /// <summary>
        /// Returns status and body; transport errors surface as code 999 or as the message with
        /// code 0. A new device has no id yet, so isAddDevice leaves out the device_id header.
        /// </summary>
        public static RespostaModel REQUISICAO(ConfigModel config, RequisicaoModel requisicao, bool isAddDevice = false, bool limparCabecalho = true)
        {
            var resposta = new RespostaModel();
            if (string.IsNullOrEmpty(requisicao.UrlBase))
                requisicao.UrlBase = config.UrlBase;

            if (limparCabecalho)
            {
                if (requisicao.CabecalhoHTTP != null)
                    requisicao.CabecalhoHTTP.Clear();
                else
                    requisicao.CabecalhoHTTP = new NameValueCollection();
            }

            if (requisicao.UtilizaToken)
            {
                if (string.IsNullOrEmpty(config.Token) || DateTime.Now >= config.TokenValidade)
                    CapturarToken(config);
                requisicao.CabecalhoHTTP.Add("Authorization", $"Bearer {config.Token}");
            }

            try
            {
                Console.WriteLine("----------------------------------------");
                Console.WriteLine("REQUISIÇÃO URL/ENDPOINT");
                Console.WriteLine(requisicao.UrlBase);
                Console.WriteLine(requisicao.Metodo.ToString() + " - " + requisicao.EndPoint);

                var restClient = new RestSharp.RestClient(requisicao.UrlBase);
                // Method here is this part's enum, which hides RestSharp.Method: map it by name.
                var metodo = (RestSharp.Method)Enum.Parse(typeof(RestSharp.Method), requisicao.Metodo.ToString());
                var restRequest = new RestSharp.RestRequest(requisicao.EndPoint, metodo);

                if (requisicao.CabecalhoHTTP != null)
                {
                    foreach (string cabecalho in requisicao.CabecalhoHTTP.AllKeys)
                        restRequest.AddHeader(cabecalho, requisicao.CabecalhoHTTP[cabecalho]);
                }

                if (requisicao.JSONRequisicao != null)
                {
                    restRequest.AddParameter("application/json; charset=UTF-8", requisicao.JSONRequisicao, RestSharp.ParameterType.RequestBody);
                    Console.WriteLine("REQUISIÇÃO JSON");
                    Console.WriteLine(requisicao.JSONRequisicao);
                }

                if (requisicao.FORMRequisicao != null)
                {
                    restRequest.AddParameter("Content-Type", "application/x-www-form-urlencoded; charset=UTF-8", RestSharp.ParameterType.HttpHeader);
                    foreach (string campo in requisicao.FORMRequisicao.AllKeys)
                        restRequest.AddParameter(campo, requisicao.FORMRequisicao[campo]);
                }
                else
                {
                    restRequest.AddParameter("Content-Type", "application/json", RestSharp.ParameterType.HttpHeader);
                    restRequest.AddParameter("Accept", "application/json", RestSharp.ParameterType.HttpHeader);
                }

                if (!isAddDevice && !string.IsNullOrEmpty(config.DeviceID))
                    restRequest.AddHeader("device_id", config.DeviceID);

                restClient.Timeout = config.Timeout;
                restClient.ReadWriteTimeout = config.Timeout;

                RestSharp.IRestResponse response = restClient.Execute(restRequest);

                Console.WriteLine("RESPOSTA CONTENT:");
                Console.WriteLine(response.Content);
                Console.WriteLine("RESPOSTA STATUSCODE:");
                Console.WriteLine(response.StatusCode);

                resposta.CodigoHTTP = (int)response.StatusCode;
                if (resposta.CodigoHTTP == 0)
                    resposta.Mensagem = response.ErrorMessage;
                else if (resposta.CodigoHTTP == 500)
                    resposta.Mensagem = "Erro 500";
                else
                    resposta.Mensagem = "OK";

                resposta.RespJSON = response.Content ?? "";
                return resposta;
            }
            catch (WebException e)
            {
                resposta.CodigoHTTP = 999;
                resposta.Mensagem = e.Message;
                return resposta;
            }
        }

        /// <summary>
        /// Client-credentials grant posted as a form; stores the token and its expiry in the
        /// config, or throws with the server's answer.
        /// </summary>
        private static void CapturarToken(ConfigModel config)
        {
            var requisicao = new RequisicaoModel
            {
                EndPoint = config.TokenEndPoint,
                Metodo = Method.POST,
                UtilizaToken = false,
                FORMRequisicao = new NameValueCollection
                {
                    { "grant_type", "client_credentials" },
                    { "client_id", config.ClientID },
                    { "client_secret", config.ClientSecret }
                }
            };

            var resposta = REQUISICAO(config, requisicao);
            if (resposta.CodigoHTTP != 200)
                throw new Exception("Erro ao Acessar o WebService. Mensagem do Servidor: " + resposta.Mensagem + " " + resposta.RespJSON);

            var token = (RespostaToken)JSONController.ConverterParaObjeto(resposta.RespJSON.ToString(), new RespostaToken());
            config.Token = token.access_token;
            config.TokenValidade = DateTime.Now.AddSeconds(token.expires_in);
        }
    }
}
