/*
 * Wraps a remote audit REST service: GetAudits, GetAudit and PostAudit each call RestResponse,
 * which chooses the homologation or production base URL from the config's EnvironmentWS, adds a
 * JSON content type and a Basic authorization header, attaches query filters when given, logs the
 * request and response, and executes the call. A 200 response (or 201 for creation) is
 * deserialized into Audit objects. The list and create calls unwrap a "data" entry, while the
 * single-record call reads the whole body. Any other status throws an Exception whose text is
 * built by GetErroServidor from the status code.
 */
using Newtonsoft.Json;
using RestSharp;
using CalraRio.ApiManager.Integracao.Auditoria.Model;
using System;
using System.Collections.Generic;
using System.Text;

namespace CalraRio.ApiManager.Controller.Integracao.Auditoria
{
    public class ControllerAudit : ControllerBase
    {
        /// <summary>
        /// Holds the environment choice, the Basic credential, Cnpj and the source and target
        /// application names that every request reads.
        /// </summary>
        private ConfigAudits _config;
        private Audit _auditoria;

        // Settable so a run can point them elsewhere (a stand-in on 127.0.0.1).
        public static string WEBSERVICE_URL_HOMO { get; set; } = "https://eventos-api.example";
        public static string WEBSERVICE_URL_PROD { get; set; } = "https://eventos-api.example";

        public ControllerAudit(ConfigAudits config,Audit auditoria)
        {
            _config = config;
            _auditoria = auditoria;            
        }

        public ControllerAudit(ConfigAudits config)
        {
            _config = config;
        }

        /// <summary>
        /// Returns the filtered audit list. The filters always go through SetParametersGetData as
        /// query parameters, and the filter values are written to the transaction log before the
        /// call.
        /// </summary>
        public List<Audit> GetAudits(AuditFilters auditFilters)
        {
            var response = RestResponse("audits",Method.GET,auditFilters);

            switch (response.StatusCode)
            {
                case System.Net.HttpStatusCode.OK:
                    if (response.Content != null)
                    {
                        // Newtonsoft stores nested values in a Dictionary<string, object> as
                        // JToken objects, so calling ToString on the data entry gives its JSON
                        // text, which is then parsed again into the typed list. A body with no
                        // data key throws KeyNotFoundException rather than the server-error
                        // exception.
                        var responseObjects = JsonConvert.DeserializeObject<Dictionary<string, object>>(response.Content);
                        var responseData = JsonConvert.DeserializeObject<List<Audit>>(responseObjects["data"].ToString());

                        return responseData;
                    }
                    // A 200 with a null body gives null, not an empty list, so callers must check
                    // for it.
                    return null;
                default:
                    // Every status other than 200 ends here, including 201 and status 0 from a
                    // failed connection.
                    throw new Exception(GetErroServidor(response));
            }
        }

        public Audit GetAudit(string id)
        {
            var response = RestResponse($"audits/{id}", Method.GET);

            switch (response.StatusCode)
            {
                case System.Net.HttpStatusCode.OK:
                    if (response.Content != null)
                    {
                        // Unlike the list and create calls, this response is deserialized from the
                        // whole body, with no data wrapper.
                        var responseData = JsonConvert.DeserializeObject<Audit>(response.Content);

                        return responseData;
                    }
                    return null;
                default:
                    throw new Exception(GetErroServidor(response));
            }
        }

        public Audit PostAudit(Audit audit)
        {
            var jsonBody = JsonConvert.SerializeObject(audit);
            // No filters are passed, so no query parameters or filter log entry are added. The
            // serialized audit becomes the request body.
            var response = RestResponse("audits", Method.POST, null, jsonBody);

            switch (response.StatusCode)
            {
                case System.Net.HttpStatusCode.OK:
                // Creation accepts either 200 or 201, and both unwrap the data entry the same way
                // GetAudits does.
                case System.Net.HttpStatusCode.Created:
                    if (response.Content != null)
                    {
                        var responseObjects = JsonConvert.DeserializeObject<Dictionary<string, object>>(response.Content);
                        var responseData = JsonConvert.DeserializeObject<Audit>(responseObjects["data"].ToString());

                        return responseData;
                    }
                    return null;
                default:
                    throw new Exception(GetErroServidor(response));
            }
        }

        private IRestResponse RestResponse(string resourceEndPoint,Method method, AuditFilters auditFilters = null, string jsonBody = "")
        {
            // Production is the fallback, so any EnvironmentWS value other than Homo targets
            // WEBSERVICE_URL_PROD.
            var webserviceUrl = WEBSERVICE_URL_PROD;

            if (_config.EnvironmentWS == EnvironmentServer.Homo) webserviceUrl = WEBSERVICE_URL_HOMO;

            // A new client is built for each call, with the resource appended to the base URL. For
            // example, GetAudit("42") requests the base URL followed by /audits/42.
            var client = new RestClient($"{webserviceUrl}/{resourceEndPoint}");
            // A timeout of -1 lets the call wait without a client-side time limit.
            client.Timeout = -1;

            var request = new RestRequest(method);
            request.AddHeader("Content-Type", "application/json");
            // GetToBase64 is inserted unchanged after "Basic", so it must already hold the encoded
            // credential.
            request.AddHeader("Authorization", $"Basic {_config.GetToBase64}");

            if (auditFilters != null)
            {
                // The filters are added before any body, so the loop below sees only the headers,
                // which it skips, and the filter parameters.
                SetParametersGetData(auditFilters, request);

                var mensagemBuilder = new StringBuilder();
                mensagemBuilder.AppendLine($"Filtros:");

                foreach (var parameter in request.Parameters)
                {
                    if (parameter.Type == ParameterType.HttpHeader) continue;
                    mensagemBuilder.AppendLine($"{parameter.Name}:{parameter.Value}");
                }
                Util.LogTransaction.Main(mensagemBuilder.ToString() ?? "");
            }            

            if (jsonBody != null) request.AddParameter("application/json", jsonBody, ParameterType.RequestBody);
            

            // Double quotes are removed only from the logged copy of the body. The body that is
            // sent keeps them.
            Util.LogTransaction.Main($"{method} {webserviceUrl}/{resourceEndPoint} {jsonBody.Replace("\"", "")}");

            IRestResponse response = client.Execute(request);

            Util.LogTransaction.Main($"response.Content: {response.Content}");

            // Transport errors are logged but not thrown here, so callers decide only by
            // StatusCode.
            if (response.ErrorException != null)
                Util.LogTransaction.Main(response.ErrorException);

            return response;
        }

        /// <summary>
        /// Fills the query string. For example, with Screen "caixa", PageSize 20 and PageNumber 0,
        /// the request carries company_identification, screen and pageSize, plus source and target
        /// if the config has them.
        /// </summary>
        private void SetParametersGetData(AuditFilters auditFilters, RestRequest request)
        {
            // Company identification is always sent, even when Cnpj is empty. The source and
            // target applications come from the config, not from the filters.
            request.AddParameter("company_identification", _config.Cnpj);

            if (!string.IsNullOrEmpty(_config.AppOrigem)) request.AddParameter("source_application", _config.AppOrigem);
            if (!string.IsNullOrEmpty(_config.AppDestino)) request.AddParameter("target_application", _config.AppDestino);
            if (!string.IsNullOrEmpty(auditFilters.Screen)) request.AddParameter("screen", auditFilters.Screen);
            if (!string.IsNullOrEmpty(auditFilters.Shift)) request.AddParameter("shift", auditFilters.Shift);

            if (!string.IsNullOrEmpty(auditFilters.LancamentoOrigem)) request.AddParameter("origin_launch", auditFilters.LancamentoOrigem);
            if (!string.IsNullOrEmpty(auditFilters.LancamentoOrigemId)) request.AddParameter("origin_launch_id", auditFilters.LancamentoOrigemId);
            if (!string.IsNullOrEmpty(auditFilters.UsuarioId)) request.AddParameter("user_id", auditFilters.UsuarioId);
            if (!string.IsNullOrEmpty(auditFilters.UsuarioAutorizacaoId)) request.AddParameter("user_authorization_id", auditFilters.UsuarioAutorizacaoId);
            if (!string.IsNullOrEmpty(auditFilters.DateFilterType)) request.AddParameter("date_filter_type", auditFilters.DateFilterType);

            if (!string.IsNullOrEmpty(auditFilters.DateStart)) request.AddParameter("date_start", auditFilters.DateStart);
            if (!string.IsNullOrEmpty(auditFilters.DateEnd)) request.AddParameter("date_end", auditFilters.DateEnd);
            // Paging values of zero or less are left out of the query.
            if (auditFilters.PageNumber>0) request.AddParameter("pageNumber", auditFilters.PageNumber);
            if (auditFilters.PageSize > 0) request.AddParameter("pageSize", auditFilters.PageSize);
        }

        /// <summary>
        /// Turns a failed response into the text of the thrown exception. A null response gives an
        /// empty string.
        /// </summary>
        private string GetErroServidor(IRestResponse response)
        {
            if (response == null) return "";

            var messageError = "";
            switch (response.StatusCode)
            {
                case System.Net.HttpStatusCode.Unauthorized:
                    messageError = "Falha na autenticação, verifique o Client ID e Client Secret e tente novamente!";
                    break;
                case System.Net.HttpStatusCode.Forbidden:
                    messageError = "Acesso Negado! Entre em contato com o suporte";
                    break;
                case System.Net.HttpStatusCode.BadRequest:
                    // For bad requests the server's body is passed through with its backslashes
                    // removed, so escaped JSON text reads plainly.
                    messageError = response.Content.Replace(@"\", "");
                    break;
                // RestSharp reports status 0 when no HTTP response arrived, for example on a
                // connection or DNS failure.
                case 0:
                    messageError = "Erro ao conectar-se ao servidor, verifique sua internet";
                    break;
                default:
                    // When both are present, StatusDescription overwrites ErrorMessage. When
                    // neither is present, the message stays empty.
                    if (response.ErrorMessage != null)
                        messageError = response.ErrorMessage;

                    if (response.StatusDescription != null)
                        messageError = response.StatusDescription;

                        break;
            }

            return messageError;
        }
    }
}
