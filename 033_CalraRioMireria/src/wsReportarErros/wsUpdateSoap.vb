' Declares a WCF service contract that carries both an update query and an error report, each with
' its own request and response message types. WCF dispatches each call by its SOAP Action, and
' ReplyAction "*" accepts any reply.
Option Strict On
Option Explicit On


Namespace wsReportarErros
    
    ''' <summary>
    ''' The interface name wsUpdateSoap differs from its namespace, and configuration must use the
    ''' full wsReportarErros.wsUpdateSoap.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="wsReportarErros.wsUpdateSoap")>  _
    Public Interface wsUpdateSoap
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/getUpdate", ReplyAction:="*")>  _
        Function getUpdate(ByVal request As wsReportarErros.getUpdateRequest) As wsReportarErros.getUpdateResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/setReportarErro", ReplyAction:="*")>  _
        Function setReportarErro(ByVal request As wsReportarErros.setReportarErroRequest) As wsReportarErros.setReportarErroResponse
    End Interface
    
End Namespace
