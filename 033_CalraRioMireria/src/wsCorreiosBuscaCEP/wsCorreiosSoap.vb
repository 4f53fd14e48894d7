' Declares a WCF service contract for address lookups by CEP, by city code and by UF. Each
' operation takes one request message object and returns one response object. WCF routes each call
' by the SOAP Action on the operation, and ReplyAction "*" accepts any reply action. Option Strict
' rejects implicit narrowing conversions.
Option Strict On
Option Explicit On


Namespace wsCorreiosBuscaCEP
    
    ''' <summary>
    ''' ConfigurationName is the name a client endpoint in configuration must give to bind to this
    ''' contract.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="wsCorreiosBuscaCEP.wsCorreiosSoap")>  _
    Public Interface wsCorreiosSoap
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/getEnderecoByCEP", ReplyAction:="*")>  _
        Function getEnderecoByCEP(ByVal request As wsCorreiosBuscaCEP.getEnderecoByCEPRequest) As wsCorreiosBuscaCEP.getEnderecoByCEPResponse
        
        ''' <summary>
        ''' A separate operation with its own request and response types; it does not share them
        ''' with getEnderecoByCEP.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/getEnderecoByCEPJSON", ReplyAction:="*")>  _
        Function getEnderecoByCEPJSON(ByVal request As wsCorreiosBuscaCEP.getEnderecoByCEPJSONRequest) As wsCorreiosBuscaCEP.getEnderecoByCEPJSONResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/getCidadeByCodigo", ReplyAction:="*")>  _
        Function getCidadeByCodigo(ByVal request As wsCorreiosBuscaCEP.getCidadeByCodigoRequest) As wsCorreiosBuscaCEP.getCidadeByCodigoResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/getCidadesByUF", ReplyAction:="*")>  _
        Function getCidadesByUF(ByVal request As wsCorreiosBuscaCEP.getCidadesByUFRequest) As wsCorreiosBuscaCEP.getCidadesByUFResponse
    End Interface
    
End Namespace
