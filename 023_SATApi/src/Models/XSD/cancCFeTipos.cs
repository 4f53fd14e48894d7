namespace SAT.Api.Models.XSD {
    using System.Xml.Serialization;

    // Types the classes of cancCFe.cs (cancellation batch layout) name: issuer address, recipient, total and tax notes.

    [XmlType(AnonymousType = true)]
    public partial class cancCFeCFeCancInfCFeEmitEnderEmit {
        public string xLgr { get; set; }
        public string nro { get; set; }
        public string xCpl { get; set; }
        public string xBairro { get; set; }
        public string xMun { get; set; }
        public string CEP { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class cancCFeCFeCancInfCFeDest {
        [XmlElement("CNPJ", typeof(string))]
        [XmlElement("CPF", typeof(string))]
        [XmlChoiceIdentifier("ItemElementName")]
        public string Item { get; set; }
        [XmlIgnore()]
        public ItemChoiceType1 ItemElementName { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class cancCFeCFeCancInfCFeTotal {
        public string vCFe { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class cancCFeCFeCancInfCFeObsFisco {
        public string xTexto { get; set; }
        [XmlAttribute()]
        public string xCampo { get; set; }
    }
}
