namespace Alrarel.MensagensAjuda.wsMensagemAjuda {
    
    
    /// <summary>
    /// Service contract of the help-message web service (an .asmx, SOAP 1.1, namespace tempuri.org).
    /// Both operations take and return JSON text.
    /// </summary>
    [global::System.ServiceModel.ServiceContractAttribute(Namespace="http://tempuri.org/", ConfigurationName="Alrarel.MensagensAjuda.wsMensagemAjuda.wsMsgAjudaSoap")]
    public interface wsMsgAjudaSoap {
        
        [global::System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/getMsgAjuda", ReplyAction="*")]
        string @getMsgAjuda(string parametrosJson);
        
        [global::System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/setMsgAjuda", ReplyAction="*")]
        string @setMsgAjuda(string parametrosJson);
    }
}
