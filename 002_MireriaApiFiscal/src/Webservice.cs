/*
 * Talks to the NFC-e time web service and checks whether the internet and the state tax service
 * (SEFAZ) can be reached. Each instance creates its own SOAP client, bound to UrlWebService at
 * construction, so changing that property later only affects new instances. The static checks read
 * MireriaConfig. PingNetwork sets the process-wide TLS protocol and then runs PingNetworkCore on a
 * background task, which opens an https request carrying the configured client certificate through
 * MyWebClient. GetUrlSefazTeste supplies a host for that check by state and environment.
 */
using System;
using System.Globalization;
using System.Net;
using System.Runtime.InteropServices;
using System.Security.Cryptography.X509Certificates;
using System.ServiceModel;
using System.Threading.Tasks;
using Mireria.ApiFiscal.wsnfce;
using Mireria.Configuracao;

namespace Mireria.ApiFiscal
{
    public class Webservice
    {
        private const string URL_HOMOLOGACAO = "http://nfce-services.example/nfce_servicos_debug/wsnfce.asmx";
        private const string URL_PRODUCAO = "http://nfce-services.example/nfce_servicos_release/wsnfce.asmx";

        /// <summary>
        /// Address of the NFC-e time service (wsnfce.asmx); tests point it at the stand-in
        /// (stubs/WsNFCe).
        /// </summary>
        public static string UrlWebService { get; set; } = URL_HOMOLOGACAO;

        /// <summary>
        /// Host that PingNetwork tries for the SEFAZ (over https); empty: the NFC-e host of the state
        /// and environment (GetUrlSefazTeste). Tests point it at 127.0.0.1.
        /// </summary>
        public static string UrlSefazTeste { get; set; } = string.Empty;

        /// <summary>
        /// Created once per instance; every GetDataHora call goes through it.
        /// </summary>
        private wsNFCeSoapClient ws;

        [DllImport("wininet.dll", EntryPoint = "InternetGetConnectedState")]
        private static extern bool InternetGetConnectedState(out int Description, int ReservedValue);

        /// <summary>
        /// The endpoint named wsNFCeSoap is loaded from configuration, then its address is replaced
        /// with the current value of UrlWebService.
        /// </summary>
        public Webservice()
        {
            ws = new wsNFCeSoapClient("wsNFCeSoap");

            var address = new EndpointAddress(UrlWebService);

            ws.Endpoint.Address = address;
        }

        /// <summary>
        /// Obtém a data do servidor SEFAZ
        /// </summary>
        /// <param name="uf">Estado</param>
        /// <returns>DateTime</returns>
        public DateTime GetDataHora(string uf)
        {
            // The service reply must match this exact pattern: any other shape makes ParseExact
            // throw FormatException, and a null reply throws ArgumentNullException.
            string format = @"dd/MM/yyyy HH:mm:ss";
            var year = new CultureInfo("pt-BR");
            string valDate = ws.getDataHoraByUF(uf, null);
            DateTime dataHora = DateTime.ParseExact(valDate, format, year);
            return dataHora;
        }

        /// <summary>
        ///  Verifica se uma conexão com a internet pode ser estabelecida.
        /// </summary>
        /// <returns>True se conectado, false caso contrário.</returns>
        public static bool IsConnectedToInternet()
        {
            // When this check is turned off in configuration, the method reports a connection
            // without any network access.
            if (MireriaConfig.NFCe_TestarConexaoInternet)
            {
                try
                {
                    // Each site is opened with a fresh WebClient and the stream is closed at once;
                    // only whether it opened counts.
                    using (WebClient webClient = new WebClient())
                    {
                        using (webClient.OpenRead("https://www.google.com.br/"))
                        {
                            return true;
                        }
                    }
                }
                catch
                {
                }
                // Reached only when the first site could not be opened. Exceptions from both
                // attempts are swallowed, and only the final false reports failure.
                try
                {
                    using (WebClient webClient = new WebClient())
                    {
                        using (webClient.OpenRead("http://www.bing.com/"))
                        {
                            return true;
                        }
                    }
                }
                catch
                {
                }
                return false;
            }
            else
            {
                return true;
            }
        }
        /// <summary>
        ///  Verificar se existe uma conexão com a internet
        /// </summary>
        public static bool PingNetwork(string hostNameOrAddress)
        {
           // SecurityProtocol is global to the process, so every later ServicePointManager-based
           // request uses the protocol set here.
           ServicePointManager.SecurityProtocol = (SecurityProtocolType)MireriaConfig.NFCe_VersaoSSLTLS;

            bool result = false;
            Task task = Task.Factory.StartNew(() =>
            {
                result = PingNetworkCore(hostNameOrAddress);
            });
            // Wait returns after at most 30 seconds. If the check has not finished by then, result
            // is still false and the task keeps running in the background.
            task.Wait(30000);//espero maximo de 30 segundos resposta.
            return result;
        }
        private static bool PingNetworkCore(string hostNameOrAddress)
        {
            try
            {
                using (var wc = new MyWebClient())
                {
                    // Only opening the stream matters: success means the server answered and the
                    // request carrying the certificate was accepted.
                    Uri uri = new Uri(string.Format("https://{0} ", hostNameOrAddress));
                    //com esse pomar valido a conexão com o servidor.
                    using (wc.OpenRead(uri))
                    {
                        return true;
                    }
                }
            }
            catch (Exception e)
            {
                // Any failure, such as a bad host, a timeout, or a TLS or certificate error, is
                // written to the console and reported as false.
                Console.Write(e.Message);
                return false;
            }
        }

        /// <summary>
        ///  Retorna a URL do webservice de acordo com a SEFAZ.
        /// </summary>
        /// <returns>URL</returns>
        public static string GetUrlSefazTeste()
        {
            // A non-empty override wins over the configured state and environment.
            if (!string.IsNullOrEmpty(UrlSefazTeste)) return UrlSefazTeste;
            // Environment 2 selects homologation hosts and 1 selects production. States not listed
            // get the shared svrs host, and any other environment value returns null.
            if (MireriaConfig.NFCe_TipoAmbiente == 2)
            {
                if (MireriaConfig.NFCe_UF == "PR")
                {
                    return "homologacao.nfce.fazenda.pr.gov.br";
                }
                else if (MireriaConfig.NFCe_UF == "AM")
                {
                    return "homnfce.sefaz.am.gov.br/nfce-services/services";
                }
                else if (MireriaConfig.NFCe_UF == "CE")
                {
                    return "nfceh.sefaz.ce.gov.br";
                }
                else if (MireriaConfig.NFCe_UF == "GO")
                {
                    return "homolog.sefaz.go.gov.br";
                }
                else if (MireriaConfig.NFCe_UF == "MT")
                {
                    return "https://homologacao.sefaz.mt.gov.br/nfcews/services/NfeAutorizacao";
                }
                else if (MireriaConfig.NFCe_UF == "MS")
                {
                    return "homologacao.nfce.fazenda.ms.gov.br";
                }
                else if (MireriaConfig.NFCe_UF == "SP")
                {
                    return "homologacao.nfce.fazenda.sp.gov.br";
                }
                else
                {
                    return "nfce-homologacao.svrs.rs.gov.br";
                }
            }
            else if (MireriaConfig.NFCe_TipoAmbiente == 1)
            {
                if (MireriaConfig.NFCe_UF == "PR")
                {
                    return "nfce.fazenda.pr.gov.br";
                }
                else if (MireriaConfig.NFCe_UF == "AM")
                {
                    return "nfe.sefaz.am.gov.br/services2/services";
                }
                else if (MireriaConfig.NFCe_UF == "CE")
                {
                    return "nfce.sefaz.ce.gov.br";
                }
                else if (MireriaConfig.NFCe_UF == "GO")
                {
                    return "nfe.sefaz.go.gov.br";
                }
                else if (MireriaConfig.NFCe_UF == "MT")
                {
                    return "https://nfce.sefaz.mt.gov.br/nfcews/services/NfeAutorizacao?wsdl";
                }
                else if (MireriaConfig.NFCe_UF == "MS")
                {
                    return "nfce.fazenda.ms.gov.br";
                }
                else if (MireriaConfig.NFCe_UF == "SP")
                {
                    return "nfce.fazenda.sp.gov.br";
                }
                else
                {
                    return "nfce.svrs.rs.gov.br";
                }
            }
            else return null;
        }
        /// <summary>
        /// Valida se a sefaz está disponível.
        /// </summary>
        /// <returns>se o webservice está logado na rede.</returns>
        public static bool WebServiceIsAvailable()
        {
            //TESTAR CONEXÃO COM A SEFAZ.
            string url = MireriaConfig.NFCe_TipoAmbiente == 1 ? "https://nfce.svrs.rs.gov.br/" : "https://nfce-homologacao.svrs.rs.gov.br/";
            // Unlike PingNetworkCore, this uses a plain WebClient without a client certificate and
            // ignores both the UF and UrlSefazTeste. Any exception returns false.
            try
            {
                using (WebClient webClient = new WebClient())
                {
                    using (webClient.OpenRead(url))
                    {
                        return true;
                    }
                }
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// WebClient has no certificate setting of its own, so this override adds
        /// NFCe_X509Certificado to each request it creates.
        /// </summary>
        class MyWebClient : WebClient
        {
            protected override WebRequest GetWebRequest(Uri address)
            {
                // The cast needs an http or https address, which PingNetworkCore always builds.
                HttpWebRequest request = (HttpWebRequest)base.GetWebRequest(address);
                request.ClientCertificates.Add(MireriaConfig.NFCe_X509Certificado);
                return request;
            }
        }
    }
}
