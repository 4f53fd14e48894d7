namespace Mireria.ApiFiscal.wsnfce {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(ConfigurationName="wsnfce.wsNFCeSoap")]
    public interface wsNFCeSoap {
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/getDataHora", ReplyAction="*")]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        string getDataHora();
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/getDataHoraByUF", ReplyAction="*")]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        string getDataHoraByUF(string UF, string cUF);
    }
}
