using System;
using System.Collections.Generic;
using System.Net;
using System.Net.NetworkInformation;
using System.Threading.Tasks;
using Mireria.Configuracao;
using Mireria.DataManager.Modelo;

namespace ApiFiscalNFeManager
{
    /// <summary>
    /// Reachability checks made before the SEFAZ is called (FormIteracaoServico) and before telemetry is sent.
    /// </summary>
    public static class Webservice
    {
        /// <summary>The address PingNetwork tries for the SEFAZ; empty: the NFC-e host of the state and environment.</summary>
        public static string UrlSefazTeste { get; set; } = string.Empty;

        private static readonly Dictionary<string, string[]> HostsSefaz = new Dictionary<string, string[]>
        {
            // UF: { production, homologation }; the others use SVRS.
            { "PR", new[] { "nfce.fazenda.pr.gov.br", "homologacao.nfce.fazenda.pr.gov.br" } },
            { "AM", new[] { "nfe.sefaz.am.gov.br/services2/services", "homnfce.sefaz.am.gov.br/nfce-services/services" } },
            { "CE", new[] { "nfce.sefaz.ce.gov.br", "nfceh.sefaz.ce.gov.br" } },
            { "GO", new[] { "nfe.sefaz.go.gov.br", "homolog.sefaz.go.gov.br" } },
            { "MT", new[] { "nfce.sefaz.mt.gov.br/nfcews/services/NfeAutorizacao", "homologacao.sefaz.mt.gov.br/nfcews/services/NfeAutorizacao" } },
            { "MS", new[] { "nfce.fazenda.ms.gov.br", "homologacao.nfce.fazenda.ms.gov.br" } },
            { "SP", new[] { "nfce.fazenda.sp.gov.br", "homologacao.nfce.fazenda.sp.gov.br" } },
        };

        /// <summary>True when a network is up; always true when the setting NFCe_TestarConexaoInternet is off.</summary>
        public static bool IsConnectedToInternet()
        {
            if (!MireriaConfig.NFCe_TestarConexaoInternet) return true;
            return NetworkInterface.GetIsNetworkAvailable();
        }

        /// <summary>The SEFAZ NFC-e host (or UrlSefazTeste) for the configured state and environment; null for an unknown environment.</summary>
        public static string GetUrlSefazTeste()
        {
            if (!string.IsNullOrEmpty(UrlSefazTeste)) return UrlSefazTeste;
            if (MireriaConfig.NFCe_TipoAmbiente != 1 && MireriaConfig.NFCe_TipoAmbiente != 2) return null;
            string[] hosts;
            if (!HostsSefaz.TryGetValue(MireriaConfig.NFCe_UF ?? string.Empty, out hosts))
                hosts = new[] { "nfce.svrs.rs.gov.br", "nfce-homologacao.svrs.rs.gov.br" };
            return hosts[MireriaConfig.NFCe_TipoAmbiente - 1];
        }

        /// <summary>
        /// Opens the address (https:// when none is given) with the NFC-e certificate; false when it does not answer
        /// within 30 seconds or fails, the failure reported to telemetry.
        /// </summary>
        public static bool PingNetwork(string hostNameOrAddress, Empresa empresa, string insightsSessionId)
        {
            if (string.IsNullOrEmpty(hostNameOrAddress)) return false;
            ServicePointManager.SecurityProtocol = (SecurityProtocolType)MireriaConfig.NFCe_VersaoSSLTLS;
            bool result = false;
            Task task = Task.Factory.StartNew(() =>
            {
                try
                {
                    var uri = new Uri(hostNameOrAddress.Contains("://") ? hostNameOrAddress : "https://" + hostNameOrAddress);
                    var request = (HttpWebRequest)WebRequest.Create(uri);
                    request.Timeout = 30000;
                    if (MireriaConfig.NFCe_X509Certificado != null)
                        request.ClientCertificates.Add(MireriaConfig.NFCe_X509Certificado);
                    using (request.GetResponse()) result = true;
                }
                catch (WebException ex) when (ex.Response != null)
                {
                    // The server answered (with an HTTP error): it is reachable.
                    ex.Response.Close();
                    result = true;
                }
                catch (Exception ex)
                {
                    Mireria.ApiFiscalNFeManager.Telemetria.Core.InsightsEnviarExcecao(ex, insightsSessionId, empresa);
                }
            });
            task.Wait(30000);
            return result;
        }
    }
}
