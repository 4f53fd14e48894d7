' Declares a WCF service contract with two operations, a JSON and a plain variant, each taking its
' own request type and returning its own response type. WCF dispatches each call by its SOAP
' Action, and ReplyAction "*" accepts any reply.
Option Strict On
Option Explicit On


Namespace wsRegistro
    
    ''' <summary>
    ''' A client endpoint binds to this contract through ConfigurationName
    ''' wsRegistro.wsRegistroSoap.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="wsRegistro.wsRegistroSoap")>  _
    Public Interface wsRegistroSoap
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/getSetRegistroJson", ReplyAction:="*")>  _
        Function getSetRegistroJson(ByVal request As wsRegistro.getSetRegistroJsonRequest) As wsRegistro.getSetRegistroJsonResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/getSetRegistro", ReplyAction:="*")>  _
        Function getSetRegistro(ByVal request As wsRegistro.getSetRegistroRequest) As wsRegistro.getSetRegistroResponse
    End Interface
    
End Namespace
