namespace SAT.Api.Models.XSD {
    using System.Xml.Serialization;

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true)]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="", IsNullable=false)]
    public partial class consAtiva {
        
        private consAtivaTpAmb tpAmbField;
        
        private string cUFField;
        
        private string cNPJField;
        
        private string nSegField;
        
        private string dhEnvioField;
        
        private string nserieSATField;
        
        private string versaoField;
        
        /// <remarks/>
        public consAtivaTpAmb tpAmb {
            get {
                return this.tpAmbField;
            }
            set {
                this.tpAmbField = value;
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
        public string CNPJ {
            get {
                return this.cNPJField;
            }
            set {
                this.cNPJField = value;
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
}
