namespace Mireria.ApiFiscal.wsnfce {
    
    
    /// <summary>
    /// SOAP client of the NFC-e time service (wsnfce.asmx). There is no application configuration
    /// here: the endpoint named by the caller is a plain SOAP 1.1 binding over HTTP, and the caller
    /// sets the address (Webservice.UrlWebService).
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial class wsNFCeSoapClient : System.ServiceModel.ClientBase<Mireria.ApiFiscal.wsnfce.wsNFCeSoap>, Mireria.ApiFiscal.wsnfce.wsNFCeSoap {
        
        public wsNFCeSoapClient(string endpointConfigurationName) : 
                base(new System.ServiceModel.BasicHttpBinding() { Name = endpointConfigurationName }, new System.ServiceModel.EndpointAddress("http://127.0.0.1/wsnfce.asmx")) {
        }
        
        public wsNFCeSoapClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }
        
        public string getDataHora() {
            return base.Channel.getDataHora();
        }
        
        public string getDataHoraByUF(string UF, string cUF) {
            return base.Channel.getDataHoraByUF(UF, cUF);
        }
    }
}
