/*
 * Calls the remote wsMsgAjudaSoap service through a WCF ClientBase channel, built from a named
 * endpoint configuration, an address or an explicit binding, and exposes its two operations, each
 * of which sends one JSON string and returns one string.
 */
namespace Alrarel.MensagensAjuda.wsMensagemAjuda {
    
    
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerStepThroughAttribute()]
    public class wsMsgAjudaSoapClient : System.ServiceModel.ClientBase<Alrarel.MensagensAjuda.wsMensagemAjuda.wsMsgAjudaSoap>, Alrarel.MensagensAjuda.wsMensagemAjuda.wsMsgAjudaSoap {
        
        /// <summary>
        /// With no arguments, ClientBase looks for the single endpoint in the application
        /// configuration that matches the wsMsgAjudaSoap contract.
        /// </summary>
        public wsMsgAjudaSoapClient() {
        }
        
        public wsMsgAjudaSoapClient(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }
        
        public wsMsgAjudaSoapClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public wsMsgAjudaSoapClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        /// <summary>
        /// A binding and address given in code need no configuration entry.
        /// </summary>
        public wsMsgAjudaSoapClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }
        
        /// <summary>
        /// The JSON string goes to the channel unchanged and the service's string reply is returned
        /// as is; a faulted or closed channel throws instead.
        /// </summary>
        public string @getMsgAjuda(string parametrosJson) {
            return base.Channel.getMsgAjuda(parametrosJson);
        }
        
        public string @setMsgAjuda(string parametrosJson) {
            return base.Channel.setMsgAjuda(parametrosJson);
        }
    }
}
