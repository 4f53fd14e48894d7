namespace SAT.Api.Models.XSD {
    using System.Xml.Serialization;

    // CF-e SAT cancellation document: the cancel request RealizarCancelamento builds (chCanc, ide,
    // empty emit/dest/total) and the signed cancellation CF-e the device returns (read by
    // SATResposta_Cancelamento and 025). Written from how the code builds and reads it.

    [XmlRoot(Namespace = "", IsNullable = false)]
    [XmlType(AnonymousType = true)]
    public partial class CFeCanc {
        public CFeCancInfCFe infCFe { get; set; }
        [XmlAnyElement()]
        public System.Xml.XmlElement Any { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeCancInfCFe {
        public string dEmi { get; set; }
        public string hEmi { get; set; }
        public CFeCancInfCFeIde ide { get; set; }
        public CFeCancInfCFeEmit emit { get; set; }
        public CFeCancInfCFeDest dest { get; set; }
        public CFeCancInfCFeTotal total { get; set; }
        [XmlArrayItem("obsFisco", IsNullable = false)]
        public CFeInfCFeInfAdicObsFisco[] infAdic { get; set; }
        [XmlAttribute()]
        public string versao { get; set; }
        [XmlAttribute()]
        public string Id { get; set; }
        [XmlAttribute()]
        public string chCanc { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeCancInfCFeIde {
        public string cUF { get; set; }
        public string cNF { get; set; }
        public string mod { get; set; }
        public string nserieSAT { get; set; }
        public string nCFe { get; set; }
        public string dEmi { get; set; }
        public string hEmi { get; set; }
        public string cDV { get; set; }
        public string CNPJ { get; set; }
        public string signAC { get; set; }
        public string assinaturaQRCODE { get; set; }
        public string numeroCaixa { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeCancInfCFeEmit {
        public string CNPJ { get; set; }
        public string xNome { get; set; }
        public string xFant { get; set; }
        public CFeInfCFeEmitEnderEmit enderEmit { get; set; }
        public string IE { get; set; }
        public string IM { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeCancInfCFeDest {
        [XmlElement("CNPJ", typeof(string))]
        [XmlElement("CPF", typeof(string))]
        [XmlChoiceIdentifier("ItemElementName")]
        public string Item { get; set; }
        [XmlIgnore()]
        public ItemChoiceType1 ItemElementName { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeCancInfCFeTotal {
        public string vCFe { get; set; }
    }
}
