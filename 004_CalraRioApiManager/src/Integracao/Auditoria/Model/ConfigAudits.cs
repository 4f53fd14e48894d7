/*
 * Settings for sending audits: source and target application names, server environment and company
 * CNPJ. AppOrigem is fixed at "PDV" for outside code. GetToBase64 passes the private client id and
 * secret to EncodingConvert.GetToBase64 on every read.
 */
using System.ComponentModel;
using CalraRio.ApiManager.Util;

namespace CalraRio.ApiManager.Integracao.Auditoria.Model
{
    public class ConfigAudits
    {
        [Description("source_application")]
        public string AppOrigem { get; private set; } = "PDV";

        [Description("target_application")]
        public string AppDestino { get; set; }

        private string ClientId { get; set; } = "YOUR_CLIENT_ID";
        private string ClientSecret { get; set; } = "YOUR_CLIENT_SECRET";

        public string GetToBase64
        {
            get { return EncodingConvert.GetToBase64(ClientId, ClientSecret); }
        }

        public EnvironmentServer EnvironmentWS { get; set; }
        public string Cnpj { get; set; }
    }
}
