namespace SAT.Api.Models.XSD {
    using System.Xml.Serialization;

    // CF-e SAT sale document (layout 0.08): the sale XML that GerarXMLEnvio builds and sends to the
    // device, and the signed CF-e the device returns (read by SATResposta_Vendas, 024 and 025).
    // Written from how the code builds and reads it, in the shape of the other XSD classes here.

    [XmlRoot(Namespace = "", IsNullable = false)]
    [XmlType(AnonymousType = true)]
    public partial class CFe {
        public CFeInfCFe infCFe { get; set; }
        [XmlAnyElement()]
        public System.Xml.XmlElement Any { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeInfCFe {
        public CFeInfCFeIde ide { get; set; }
        public CFeInfCFeEmit emit { get; set; }
        public CFeInfCFeDest dest { get; set; }
        public CFeInfCFeEntrega entrega { get; set; }
        [XmlElement("det")]
        public CFeInfCFeDet[] det { get; set; }
        public CFeInfCFeTotal total { get; set; }
        [XmlArrayItem("MP", IsNullable = false)]
        public CFeInfCFeMP[] pgto { get; set; }
        public CFeInfCFeInfAdic infAdic { get; set; }
        [XmlAttribute()]
        public string versao { get; set; }
        [XmlAttribute()]
        public string versaoDadosEnt { get; set; }
        [XmlAttribute()]
        public string versaoSB { get; set; }
        [XmlAttribute()]
        public string Id { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeInfCFeIde {
        public string cUF { get; set; }
        public string cNF { get; set; }
        public string mod { get; set; }
        public string nserieSAT { get; set; }
        public string nCFe { get; set; }
        public string dEmi { get; set; }
        public string hEmi { get; set; }
        public string cDV { get; set; }
        public string tpAmb { get; set; }
        public string CNPJ { get; set; }
        public string signAC { get; set; }
        public string assinaturaQRCODE { get; set; }
        public string numeroCaixa { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeInfCFeEmit {
        public string CNPJ { get; set; }
        public string xNome { get; set; }
        public string xFant { get; set; }
        public CFeInfCFeEmitEnderEmit enderEmit { get; set; }
        public string IE { get; set; }
        public string IM { get; set; }
        public string cRegTrib { get; set; }
        public string cRegTribISSQN { get; set; }
        public string indRatISSQN { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeInfCFeEmitEnderEmit {
        public string xLgr { get; set; }
        public string nro { get; set; }
        public string xCpl { get; set; }
        public string xBairro { get; set; }
        public string xMun { get; set; }
        public string CEP { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeInfCFeDest {
        [XmlElement("CNPJ", typeof(string))]
        [XmlElement("CPF", typeof(string))]
        [XmlChoiceIdentifier("ItemElementName")]
        public string Item { get; set; }
        [XmlIgnore()]
        public ItemChoiceType1 ItemElementName { get; set; }
        public string xNome { get; set; }
    }

    [XmlType(IncludeInSchema = false)]
    public enum ItemChoiceType1 {
        CNPJ,
        CPF,
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeInfCFeEntrega {
        public string xLgr { get; set; }
        public string nro { get; set; }
        public string xCpl { get; set; }
        public string xBairro { get; set; }
        public string xMun { get; set; }
        public string UF { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeInfCFeDet {
        public CFeInfCFeDetProd prod { get; set; }
        public CFeInfCFeDetImposto imposto { get; set; }
        public string infAdProd { get; set; }
        [XmlAttribute()]
        public string nItem { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeInfCFeDetProd {
        public string cProd { get; set; }
        public string cEAN { get; set; }
        public string xProd { get; set; }
        public string NCM { get; set; }
        public string CEST { get; set; }
        public string CFOP { get; set; }
        public string uCom { get; set; }
        public string qCom { get; set; }
        public string vUnCom { get; set; }
        public string vProd { get; set; }
        public string indRegra { get; set; }
        public string vDesc { get; set; }
        public string vOutro { get; set; }
        public string vItem { get; set; }
        public string vRatDesc { get; set; }
        public string vRatAcr { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeInfCFeDetImposto {
        public string vItem12741 { get; set; }
        [XmlElement("ICMS", typeof(CFeInfCFeDetImpostoICMS))]
        [XmlElement("ISSQN", typeof(CFeInfCFeDetImpostoISSQN))]
        public object Item { get; set; }
        public CFeInfCFeDetImpostoPIS PIS { get; set; }
        public CFeInfCFeDetImpostoCOFINS COFINS { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeInfCFeDetImpostoICMS {
        [XmlElement("ICMS00", typeof(CFeInfCFeDetImpostoICMSICMS00))]
        [XmlElement("ICMS40", typeof(CFeInfCFeDetImpostoICMSICMS40))]
        [XmlElement("ICMSSN102", typeof(CFeInfCFeDetImpostoICMSICMSSN102))]
        [XmlElement("ICMSSN900", typeof(CFeInfCFeDetImpostoICMSICMSSN900))]
        public object Item { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeInfCFeDetImpostoICMSICMS00 {
        public string Orig { get; set; }
        public string CST { get; set; }
        public string pICMS { get; set; }
        public string vICMS { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeInfCFeDetImpostoICMSICMS40 {
        public string Orig { get; set; }
        public string CST { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeInfCFeDetImpostoICMSICMSSN102 {
        public string Orig { get; set; }
        public string CSOSN { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeInfCFeDetImpostoICMSICMSSN900 {
        public string Orig { get; set; }
        public string CSOSN { get; set; }
        public string pICMS { get; set; }
        public string vICMS { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeInfCFeDetImpostoISSQN {
        public string vDeducISSQN { get; set; }
        public string vBC { get; set; }
        public string vAliq { get; set; }
        public string vISSQN { get; set; }
        public string cMunFG { get; set; }
        public string cListServ { get; set; }
        public string cServTribMun { get; set; }
        public string cNatOp { get; set; }
        public string indIncFisc { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeInfCFeDetImpostoPIS {
        [XmlElement("PISAliq", typeof(CFeInfCFeDetImpostoPISPISAliq))]
        [XmlElement("PISNT", typeof(CFeInfCFeDetImpostoPISPISNT))]
        [XmlElement("PISOutr", typeof(CFeInfCFeDetImpostoPISPISOutr))]
        [XmlElement("PISSN", typeof(CFeInfCFeDetImpostoPISPISSN))]
        public object Item { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeInfCFeDetImpostoPISPISAliq {
        public string CST { get; set; }
        public string vBC { get; set; }
        public string pPIS { get; set; }
        public string vPIS { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeInfCFeDetImpostoPISPISNT {
        public string CST { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeInfCFeDetImpostoPISPISSN {
        public string CST { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeInfCFeDetImpostoPISPISOutr {
        public string CST { get; set; }
        [XmlElement("pPIS", typeof(string))]
        [XmlElement("qBCProd", typeof(string))]
        [XmlElement("vAliqProd", typeof(string))]
        [XmlElement("vBC", typeof(string))]
        [XmlChoiceIdentifier("ItemsElementName")]
        public string[] Items { get; set; }
        [XmlIgnore()]
        public ItemsChoiceType[] ItemsElementName { get; set; }
        public string vPIS { get; set; }
    }

    [XmlType(IncludeInSchema = false)]
    public enum ItemsChoiceType {
        pPIS,
        qBCProd,
        vAliqProd,
        vBC,
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeInfCFeDetImpostoCOFINS {
        [XmlElement("COFINSAliq", typeof(CFeInfCFeDetImpostoCOFINSCOFINSAliq))]
        [XmlElement("COFINSNT", typeof(CFeInfCFeDetImpostoCOFINSCOFINSNT))]
        [XmlElement("COFINSOutr", typeof(CFeInfCFeDetImpostoCOFINSCOFINSOutr))]
        [XmlElement("COFINSSN", typeof(CFeInfCFeDetImpostoCOFINSCOFINSSN))]
        public object Item { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeInfCFeDetImpostoCOFINSCOFINSAliq {
        public string CST { get; set; }
        public string vBC { get; set; }
        public string pCOFINS { get; set; }
        public string vCOFINS { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeInfCFeDetImpostoCOFINSCOFINSNT {
        public string CST { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeInfCFeDetImpostoCOFINSCOFINSSN {
        public string CST { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeInfCFeDetImpostoCOFINSCOFINSOutr {
        public string CST { get; set; }
        [XmlElement("pCOFINS", typeof(string))]
        [XmlElement("qBCProd", typeof(string))]
        [XmlElement("vAliqProd", typeof(string))]
        [XmlElement("vBC", typeof(string))]
        [XmlChoiceIdentifier("ItemsElementName")]
        public string[] Items { get; set; }
        [XmlIgnore()]
        public ItemsChoiceType2[] ItemsElementName { get; set; }
        public string vCOFINS { get; set; }
    }

    [XmlType(IncludeInSchema = false)]
    public enum ItemsChoiceType2 {
        pCOFINS,
        qBCProd,
        vAliqProd,
        vBC,
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeInfCFeTotal {
        public CFeInfCFeTotalICMSTot ICMSTot { get; set; }
        public string vCFe { get; set; }
        public CFeInfCFeTotalDescAcrEntr DescAcrEntr { get; set; }
        public string vCFeLei12741 { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeInfCFeTotalICMSTot {
        public string vICMS { get; set; }
        public string vProd { get; set; }
        public string vDesc { get; set; }
        public string vPIS { get; set; }
        public string vCOFINS { get; set; }
        public string vPISST { get; set; }
        public string vCOFINSST { get; set; }
        public string vOutro { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeInfCFeTotalDescAcrEntr {
        [XmlElement("vAcresSubtot", typeof(string))]
        [XmlElement("vDescSubtot", typeof(string))]
        [XmlChoiceIdentifier("ItemElementName")]
        public string Item { get; set; }
        [XmlIgnore()]
        public ItemChoiceType2 ItemElementName { get; set; }
    }

    [XmlType(IncludeInSchema = false)]
    public enum ItemChoiceType2 {
        vAcresSubtot,
        vDescSubtot,
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeInfCFeMP {
        public string cMP { get; set; }
        public string vMP { get; set; }
        public string cAdmC { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeInfCFeInfAdic {
        public string infCpl { get; set; }
        [XmlElement("obsFisco")]
        public CFeInfCFeInfAdicObsFisco[] obsFisco { get; set; }
    }

    [XmlType(AnonymousType = true)]
    public partial class CFeInfCFeInfAdicObsFisco {
        public string xTexto { get; set; }
        [XmlAttribute()]
        public string xCampo { get; set; }
    }
}
