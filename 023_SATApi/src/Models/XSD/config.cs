namespace SAT.Api.Models.XSD {
    using System.Xml.Serialization;

    // Network configuration document sent by ConfigurarInterfaceDeRede (root <config>). Written from
    // how SATController fills it; unset optional elements stay out of the XML.

    [XmlRoot(Namespace = "", IsNullable = false)]
    [XmlType(AnonymousType = true)]
    public partial class config {
        public string tipoInter { get; set; }
        public string SSID { get; set; }
        public string seg { get; set; }
        public string codigo { get; set; }
        public string tipoLan { get; set; }
        public string lanIP { get; set; }
        public string lanMask { get; set; }
        public string lanGW { get; set; }
        public string lanDNS1 { get; set; }
        public string lanDNS2 { get; set; }
        public string usuario { get; set; }
        public string senha { get; set; }
        public int proxy { get; set; }
        public string proxy_ip { get; set; }
        public string proxy_porta { get; set; }
        public string proxy_user { get; set; }
        public string proxy_senha { get; set; }
    }
}
