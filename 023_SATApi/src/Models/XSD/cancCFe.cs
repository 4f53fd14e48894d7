namespace SAT.Api.Models.XSD {
    using System.Xml.Serialization;

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true)]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="", IsNullable=false)]
    public partial class cancCFe {
        
        private string tpAmbField;
        
        private string idLoteField;
        
        private cancCFeCFeCanc[] loteCFeCancField;
        
        private string cUFField;
        
        private string nSegField;
        
        private string dhEnvioField;
        
        private string nserieSATField;
        
        private string versaoField;
        
        /// <remarks/>
        public string tpAmb {
            get {
                return this.tpAmbField;
            }
            set {
                this.tpAmbField = value;
            }
        }
        
        /// <remarks/>
        public string idLote {
            get {
                return this.idLoteField;
            }
            set {
                this.idLoteField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlArrayItemAttribute("CFeCanc", IsNullable=false)]
        public cancCFeCFeCanc[] LoteCFeCanc {
            get {
                return this.loteCFeCancField;
            }
            set {
                this.loteCFeCancField = value;
            }
        }
        
        /// <remarks/>
        public string cUF {
            get {
                return this.cUFField;
            }
            set {
                this.cUFField = value;
            }
        }
        
        /// <remarks/>
        public string nSeg {
            get {
                return this.nSegField;
            }
            set {
                this.nSegField = value;
            }
        }
        
        /// <remarks/>
        public string dhEnvio {
            get {
                return this.dhEnvioField;
            }
            set {
                this.dhEnvioField = value;
            }
        }
        
        /// <remarks/>
        public string nserieSAT {
            get {
                return this.nserieSATField;
            }
            set {
                this.nserieSATField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string versao {
            get {
                return this.versaoField;
            }
            set {
                this.versaoField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true)]
    public partial class cancCFeCFeCanc {
        
        private cancCFeCFeCancInfCFe infCFeField;

        private System.Xml.XmlElement anyField;

        /// <remarks/>
        public cancCFeCFeCancInfCFe infCFe {
            get {
                return this.infCFeField;
            }
            set {
                this.infCFeField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlAnyElementAttribute()]
        public System.Xml.XmlElement Any {
            get {
                return this.anyField;
            }
            set {
                this.anyField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true)]
    public partial class cancCFeCFeCancInfCFe {
        
        private string dEmiField;
        
        private string hEmiField;
        
        private cancCFeCFeCancInfCFeIde ideField;
        
        private cancCFeCFeCancInfCFeEmit emitField;
        
        private cancCFeCFeCancInfCFeDest destField;

        private cancCFeCFeCancInfCFeTotal totalField;

        private cancCFeCFeCancInfCFeObsFisco[] infAdicField;

        private string versaoField;
        
        private string idField;
        
        private string chCancField;
        
        /// <remarks/>
        public string dEmi {
            get {
                return this.dEmiField;
            }
            set {
                this.dEmiField = value;
            }
        }
        
        /// <remarks/>
        public string hEmi {
            get {
                return this.hEmiField;
            }
            set {
                this.hEmiField = value;
            }
        }
        
        /// <remarks/>
        public cancCFeCFeCancInfCFeIde ide {
            get {
                return this.ideField;
            }
            set {
                this.ideField = value;
            }
        }
        
        /// <remarks/>
        public cancCFeCFeCancInfCFeEmit emit {
            get {
                return this.emitField;
            }
            set {
                this.emitField = value;
            }
        }
        
        /// <remarks/>
        public cancCFeCFeCancInfCFeDest dest {
            get {
                return this.destField;
            }
            set {
                this.destField = value;
            }
        }
        
        /// <remarks/>
        public cancCFeCFeCancInfCFeTotal total {
            get {
                return this.totalField;
            }
            set {
                this.totalField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlArrayItemAttribute("obsFisco", IsNullable=false)]
        public cancCFeCFeCancInfCFeObsFisco[] infAdic {
            get {
                return this.infAdicField;
            }
            set {
                this.infAdicField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string versao {
            get {
                return this.versaoField;
            }
            set {
                this.versaoField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string Id {
            get {
                return this.idField;
            }
            set {
                this.idField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string chCanc {
            get {
                return this.chCancField;
            }
            set {
                this.chCancField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true)]
    public partial class cancCFeCFeCancInfCFeIde {
        
        private string cUFField;
        
        private string cNFField;
        
        private string modField;
        
        private string nserieSATField;
        
        private string nCFeField;
        
        private string dEmiField;
        
        private string hEmiField;
        
        private string cDVField;
        
        private string cNPJField;
        
        private string signACField;
        
        private string assinaturaQRCODEField;
        
        private string numeroCaixaField;
        
        /// <remarks/>
        public string cUF {
            get {
                return this.cUFField;
            }
            set {
                this.cUFField = value;
            }
        }
        
        /// <remarks/>
        public string cNF {
            get {
                return this.cNFField;
            }
            set {
                this.cNFField = value;
            }
        }
        
        /// <remarks/>
        public string mod {
            get {
                return this.modField;
            }
            set {
                this.modField = value;
            }
        }
        
        /// <remarks/>
        public string nserieSAT {
            get {
                return this.nserieSATField;
            }
            set {
                this.nserieSATField = value;
            }
        }
        
        /// <remarks/>
        public string nCFe {
            get {
                return this.nCFeField;
            }
            set {
                this.nCFeField = value;
            }
        }
        
        /// <remarks/>
        public string dEmi {
            get {
                return this.dEmiField;
            }
            set {
                this.dEmiField = value;
            }
        }
        
        /// <remarks/>
        public string hEmi {
            get {
                return this.hEmiField;
            }
            set {
                this.hEmiField = value;
            }
        }
        
        /// <remarks/>
        public string cDV {
            get {
                return this.cDVField;
            }
            set {
                this.cDVField = value;
            }
        }
        
        /// <remarks/>
        public string CNPJ {
            get {
                return this.cNPJField;
            }
            set {
                this.cNPJField = value;
            }
        }
        
        /// <remarks/>
        public string signAC {
            get {
                return this.signACField;
            }
            set {
                this.signACField = value;
            }
        }
        
        /// <remarks/>
        public string assinaturaQRCODE {
            get {
                return this.assinaturaQRCODEField;
            }
            set {
                this.assinaturaQRCODEField = value;
            }
        }
        
        /// <remarks/>
        public string numeroCaixa {
            get {
                return this.numeroCaixaField;
            }
            set {
                this.numeroCaixaField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true)]
    public partial class cancCFeCFeCancInfCFeEmit {
        
        private string cNPJField;
        
        private string xNomeField;
        
        private string xFantField;
        
        private cancCFeCFeCancInfCFeEmitEnderEmit enderEmitField;
        
        private string ieField;
        
        private string imField;
        
        /// <remarks/>
        public string CNPJ {
            get {
                return this.cNPJField;
            }
            set {
                this.cNPJField = value;
            }
        }
        
        /// <remarks/>
        public string xNome {
            get {
                return this.xNomeField;
            }
            set {
                this.xNomeField = value;
            }
        }
        
        /// <remarks/>
        public string xFant {
            get {
                return this.xFantField;
            }
            set {
                this.xFantField = value;
            }
        }
        
        /// <remarks/>
        public cancCFeCFeCancInfCFeEmitEnderEmit enderEmit {
            get {
                return this.enderEmitField;
            }
            set {
                this.enderEmitField = value;
            }
        }
        
        /// <remarks/>
        public string IE {
            get {
                return this.ieField;
            }
            set {
                this.ieField = value;
            }
        }
        
        /// <remarks/>
        public string IM {
            get {
                return this.imField;
            }
            set {
                this.imField = value;
            }
        }
    }
}
