/*
 * Carries a captured XML file with its CNPJ, access key, XML version and production flag.
 */
namespace XmlAzureBackup
{
    public class RetornoCapturaXML
    {
        public string CNPJ { get; set; }
        public bool Producao { get; set; }
        public string ChaveAcesso { get; set; }
        public string ArquivoXML { get; set; }
        public string VersaoXML { get; set; }
    }
}
