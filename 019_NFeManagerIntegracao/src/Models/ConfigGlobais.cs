using NFeManager.API.Controllers;
using NFeManager.Integracao.Models.Enums;

namespace NFeManager.Integracao.Models
{
    /// <summary>
    /// Settings NFeController is built from: environment, state, certificate, the MF-e folders and
    /// the folders the authorized, denied, contingency and backup XMLs are written to.
    /// </summary>
    public class ConfigGlobais : System.ICloneable
    {
        public enumTipoAmbientes Ambiente { get; set; }
        public enumCodigoUFs UF { get; set; }
        public string CNPJ { get; set; }
        public object Certificado { get; set; }
        public string CertificadoSenha { get; set; }
        public CertificadoController.CERTIFICADO_TYPE CertificadoTipo { get; set; }
        public int TimeoutSolicitacao { get; set; }
        public WebServiceController.WSSecurityProtocolType WSProtocolType { get; set; }
        public string PastaInput { get; set; }
        public string PastaOutput { get; set; }
        public bool CearaWebServicesSVRS { get; set; }
        public bool MFE { get; set; }
        public string PastaXMLReqResp { get; set; }
        public string PastaXMLsAutorizadas { get; set; }
        public string PastaXMLsDenegadas { get; set; }
        public string PastaXMLsContingencias { get; set; }
        public string PastaXMLsBackup { get; set; }

        public object Clone() => MemberwiseClone();
    }
}
