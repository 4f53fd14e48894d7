using RestSharp;
using System;
using System.Net;

namespace CalraRio.ApiManager.Util
{
    /// <summary>
    /// Classe resposável por realizar a conexão com o HealthCheck da Alrarel.
    /// </summary>
    public class HealthCheck
    {
        /// <summary>
        /// Base address of the monitoring service; every request path below is relative to it.
        /// Settable so a run can point it elsewhere (a stand-in on 127.0.0.1).
        /// </summary>
        public static string WsUrl { get; set; } = "https://monitor.example/";
        private const string WsKey = "YOUR_HEALTHCHECK_KEY"; // Key do AzureMonitoring

        /// <summary>
        /// Chama o serviço do HealthCheck e obtem o status do Server enviado.
        /// </summary>
        /// <param name="appId">Id da tabela no health check</param>
        /// <param name="url">Endereço do serivor a ser monitorado, ex: "http://localhost:9095/monitoramento"</param>
        public static HealthCheckResponse TryHealthCheck(int appId, string url)
        {
            // The defaults apply whenever the call fails: Status "Offline", LastChecked set to now
            // and IsWorking false.
            HealthCheckResponse healthCheckResponse = new HealthCheckResponse();

            try
            {
                // This sets TLS 1.2 for the whole process, not just this request. On .NET
                // Framework 4.6.1 the default may not include TLS 1.2.
                ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;

                RestClient restClient = new RestClient(WsUrl);
                // url is put into the query string without escaping, so a monitored address with
                // its own query ('?' or '&') changes the parameters sent.
                RestRequest request = new RestRequest($"api/health-status/?url={url}&appId={appId}&code={WsKey}", Method.GET);
                IRestResponse response = restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    // Dates in the response arrive as day/month/year text, e.g. "25/12/2023
                    // 14:05:00"; other formats fail to deserialize and fall into the catch.
                    Newtonsoft.Json.JsonSerializerSettings settings = new Newtonsoft.Json.JsonSerializerSettings
                    {
                        DateFormatString = "dd/MM/yyyy HH:mm:ss"
                    };

                    // If the body is "null", the result is null and setting IsWorking throws. The
                    // catch then returns the original default instance.
                    HealthCheckResponse deserialized = Newtonsoft.Json.JsonConvert.DeserializeObject<HealthCheckResponse>(response.Content, settings);
                    deserialized.IsWorking = true;

                    return deserialized;
                }

                // On any non-200 answer the default Offline status is kept; only the log message
                // differs between bad request, transport error and other codes.
                if (response.StatusCode == HttpStatusCode.BadRequest)
                {
                    healthCheckResponse.IsWorking = false;
                    Console.WriteLine("Bad Request no serviço de Health Check");
                    IntegracaoBriveVo.API.Util.LogException.Main(null, "Bad Request no serviço de Health Check");
                }
                else if (response.ErrorException != null)
                {
                    healthCheckResponse.IsWorking = false;
                    Console.WriteLine("Sem conexão com o serviço de Health Check. Erro" + response.ErrorMessage);
                    IntegracaoBriveVo.API.Util.LogException.Main(response.ErrorException, "Sem conexão com o hete de Health Check. Erro" + response.ErrorMessage);
                }
                else
                {
                    healthCheckResponse.IsWorking = false;
                    Console.WriteLine("Sem conexão com o serviço de Health Check.");
                    IntegracaoBriveVo.API.Util.LogException.Main(null, "Sem conexão com o hete de Health Check.");
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("Erro no serviço de Health Check. Erro: " + ex.Message);
                IntegracaoBriveVo.API.Util.LogException.Main(ex, "Erro no serviço de Health Check. Erro: " + ex.Message);
            }

            return healthCheckResponse;
        }

        /// <summary>
        /// Modelo de resposta do Health Check
        /// </summary>
        public class HealthCheckResponse
        {
            /// <summary>
            /// Retorna True para operacional e False para inoperacional
            /// </summary>
            public bool IsWorking { get; set; }

            /// <summary>
            /// Status recebido do serviço, online, offline ou internal_error.
            /// </summary>
            public string Status { get; set; } = "Offline";

            /// <summary>
            /// Data do online/offline do serviço.
            /// </summary>
            public DateTime LastChecked { get; set; } = DateTime.Now;
        }
    }
}
