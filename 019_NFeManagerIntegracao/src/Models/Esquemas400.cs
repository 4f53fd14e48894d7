using System.Xml.Serialization;
using NFeManager.API.Models.XSD4;

namespace NFeManager.Integracao.Models.XSD4
{
    // 016's 4.00 schema classes leave out envEvento_v1.00 and procInutNFe_v4.00, which the 4.00
    // services build: the two documents as those schemas define them, over 016's 4.00 types.

    /// <summary>envEvento: a batch of signed events (cancel, correction letter).</summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [XmlRoot("envEvento", Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public class TEnvEvento
    {
        public string idLote { get; set; }
        [XmlElement("evento")]
        public TEvento[] evento { get; set; }
        [XmlAttribute]
        public string versao { get; set; }
    }

    /// <summary>procInutNFe: the voiding request with its authorization.</summary>
    [XmlType(Namespace = "http://www.portalfiscal.inf.br/nfe")]
    [XmlRoot("procInutNFe", Namespace = "http://www.portalfiscal.inf.br/nfe", IsNullable = false)]
    public class TProcInutNFe
    {
        public TInutNFe inutNFe { get; set; }
        public TRetInutNFe retInutNFe { get; set; }
        [XmlAttribute]
        public string versao { get; set; }
    }
}
