Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml
Imports System.Xml.Serialization

' Base classes of the SEFAZ SOAP clients that WebServiceController.setWSObjects creates. Every state's client
' (wsNFe4_SP_NFeAutorizacao.NFeAutorizacao4 and the like, in SefazClients.Generated.vb) is one of these with its
' own default address from My.Settings: the operations and messages of a service are the same in every state, as
' the national WSDLs define them (document/literal, the message bare in nfeDadosMsg, the answer in nfeResultMsg;
' layout 3.10 adds the nfeCabecMsg header). Each operation name that NFeController calls for a service is here.
Namespace WebServices
''' <summary>Names the My.Settings entry that holds a client's default address.</summary>
<AttributeUsage(AttributeTargets.Class)> _
Public NotInheritable Class UrlSettingAttribute
    Inherits Attribute
    Public ReadOnly Property Name As String
    Public Sub New(ByVal Name As String)
        Me.Name = Name
    End Sub
End Class

''' <summary>Common to every client; the layout 3.10 ones also carry the nfeCabecMsg header.</summary>
Public MustInherit Class SefazSoapClient
    Inherits SoapHttpClientProtocol

    ''' <summary>The default address: the My.Settings entry that the client's UrlSetting names.</summary>
    Protected Sub New()
        Dim setting = CType(Attribute.GetCustomAttribute(Me.GetType(), GetType(UrlSettingAttribute)), UrlSettingAttribute)
        If setting IsNot Nothing Then Me.Url = CStr(My.MySettings.Default(setting.Name))
    End Sub

    Protected Function InvokeOperation(ByVal Operation As String, ByVal nfeDadosMsg As XmlNode) As XmlNode
        Return CType(Me.Invoke(Operation, New Object() {nfeDadosMsg})(0), XmlNode)
    End Function
End Class


<WebServiceBinding(Name:="NFeStatusServico4Soap", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeStatusServico4")> _
Public Class StatusServico4
    Inherits SefazSoapClient

    <SoapDocumentMethod("http://www.portalfiscal.inf.br/nfe/wsdl/NFeStatusServico4/nfeStatusServicoNF", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Bare)> _
    Public Function nfeStatusServicoNF(<XmlElement([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeStatusServico4")> ByVal nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeStatusServico4", IsNullable:=True)> XmlNode
        Return InvokeOperation("nfeStatusServicoNF", nfeDadosMsg)
    End Function

    <SoapDocumentMethod("http://www.portalfiscal.inf.br/nfe/wsdl/NFeStatusServico4/nfeStatusServico4", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Bare)> _
    Public Function nfeStatusServico4(<XmlElement([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeStatusServico4")> ByVal nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeStatusServico4", IsNullable:=True)> XmlNode
        Return InvokeOperation("nfeStatusServico4", nfeDadosMsg)
    End Function
End Class

<WebServiceBinding(Name:="NFeAutorizacao4Soap", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeAutorizacao4")> _
Public Class Autorizacao4
    Inherits SefazSoapClient

    <SoapDocumentMethod("http://www.portalfiscal.inf.br/nfe/wsdl/NFeAutorizacao4/nfeAutorizacaoLote", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Bare)> _
    Public Function nfeAutorizacaoLote(<XmlElement([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeAutorizacao4")> ByVal nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeAutorizacao4", IsNullable:=True)> XmlNode
        Return InvokeOperation("nfeAutorizacaoLote", nfeDadosMsg)
    End Function
End Class

<WebServiceBinding(Name:="NFeRetAutorizacao4Soap", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeRetAutorizacao4")> _
Public Class RetAutorizacao4
    Inherits SefazSoapClient

    <SoapDocumentMethod("http://www.portalfiscal.inf.br/nfe/wsdl/NFeRetAutorizacao4/nfeRetAutorizacaoLote", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Bare)> _
    Public Function nfeRetAutorizacaoLote(<XmlElement([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeRetAutorizacao4")> ByVal nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeRetAutorizacao4", IsNullable:=True)> XmlNode
        Return InvokeOperation("nfeRetAutorizacaoLote", nfeDadosMsg)
    End Function

    <SoapDocumentMethod("http://www.portalfiscal.inf.br/nfe/wsdl/NFeRetAutorizacao4/nfeRetAutorizacao4", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Bare)> _
    Public Function nfeRetAutorizacao4(<XmlElement([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeRetAutorizacao4")> ByVal nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeRetAutorizacao4", IsNullable:=True)> XmlNode
        Return InvokeOperation("nfeRetAutorizacao4", nfeDadosMsg)
    End Function
End Class

<WebServiceBinding(Name:="NFeConsultaProtocolo4Soap", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeConsultaProtocolo4")> _
Public Class ConsultaProtocolo4
    Inherits SefazSoapClient

    <SoapDocumentMethod("http://www.portalfiscal.inf.br/nfe/wsdl/NFeConsultaProtocolo4/nfeConsultaNF", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Bare)> _
    Public Function nfeConsultaNF(<XmlElement([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeConsultaProtocolo4")> ByVal nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeConsultaProtocolo4", IsNullable:=True)> XmlNode
        Return InvokeOperation("nfeConsultaNF", nfeDadosMsg)
    End Function
End Class

<WebServiceBinding(Name:="NFeRecepcaoEvento4Soap", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeRecepcaoEvento4")> _
Public Class RecepcaoEvento4
    Inherits SefazSoapClient

    <SoapDocumentMethod("http://www.portalfiscal.inf.br/nfe/wsdl/NFeRecepcaoEvento4/nfeRecepcaoEvento", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Bare)> _
    Public Function nfeRecepcaoEvento(<XmlElement([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeRecepcaoEvento4")> ByVal nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeRecepcaoEvento4", IsNullable:=True)> XmlNode
        Return InvokeOperation("nfeRecepcaoEvento", nfeDadosMsg)
    End Function

    <SoapDocumentMethod("http://www.portalfiscal.inf.br/nfe/wsdl/NFeRecepcaoEvento4/nfeRecepcaoEventoNF", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Bare)> _
    Public Function nfeRecepcaoEventoNF(<XmlElement([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeRecepcaoEvento4")> ByVal nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeRecepcaoEvento4", IsNullable:=True)> XmlNode
        Return InvokeOperation("nfeRecepcaoEventoNF", nfeDadosMsg)
    End Function
End Class

<WebServiceBinding(Name:="NFeInutilizacao4Soap", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeInutilizacao4")> _
Public Class Inutilizacao4
    Inherits SefazSoapClient

    <SoapDocumentMethod("http://www.portalfiscal.inf.br/nfe/wsdl/NFeInutilizacao4/nfeInutilizacaoNF", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Bare)> _
    Public Function nfeInutilizacaoNF(<XmlElement([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeInutilizacao4")> ByVal nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeInutilizacao4", IsNullable:=True)> XmlNode
        Return InvokeOperation("nfeInutilizacaoNF", nfeDadosMsg)
    End Function

    <SoapDocumentMethod("http://www.portalfiscal.inf.br/nfe/wsdl/NFeInutilizacao4/nfeInutilizacao4", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Bare)> _
    Public Function nfeInutilizacao4(<XmlElement([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeInutilizacao4")> ByVal nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeInutilizacao4", IsNullable:=True)> XmlNode
        Return InvokeOperation("nfeInutilizacao4", nfeDadosMsg)
    End Function
End Class

<WebServiceBinding(Name:="CadConsultaCadastro4Soap", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/CadConsultaCadastro4")> _
Public Class ConsultaCadastro4
    Inherits SefazSoapClient

    <SoapDocumentMethod("http://www.portalfiscal.inf.br/nfe/wsdl/CadConsultaCadastro4/consultaCadastro", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Bare)> _
    Public Function consultaCadastro(<XmlElement([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/CadConsultaCadastro4")> ByVal nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/CadConsultaCadastro4", IsNullable:=True)> XmlNode
        Return InvokeOperation("consultaCadastro", nfeDadosMsg)
    End Function
End Class

<WebServiceBinding(Name:="NFeDistribuicaoDFeSoap", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeDistribuicaoDFe")> _
Public Class DistribuicaoDFe
    Inherits SefazSoapClient

    <SoapDocumentMethod("http://www.portalfiscal.inf.br/nfe/wsdl/NFeDistribuicaoDFe/nfeDistDFeInteresse", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Bare)> _
    Public Function nfeDistDFeInteresse(<XmlElement([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeDistribuicaoDFe")> ByVal nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeDistribuicaoDFe", IsNullable:=True)> XmlNode
        Return InvokeOperation("nfeDistDFeInteresse", nfeDadosMsg)
    End Function
End Class

<WebServiceBinding(Name:="NfeDownloadNFSoap", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeDownloadNF")> _
Public Class DownloadNF
    Inherits SefazSoapClient

    <SoapDocumentMethod("http://www.portalfiscal.inf.br/nfe/wsdl/NfeDownloadNF/nfeDownloadNF", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Bare)> _
    Public Function nfeDownloadNF(<XmlElement([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeDownloadNF")> ByVal nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeDownloadNF", IsNullable:=True)> XmlNode
        Return InvokeOperation("nfeDownloadNF", nfeDadosMsg)
    End Function
End Class

''' <summary>Header of layout 3.10: state code and layout version of the message.</summary>
<XmlType([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeStatusServico2"), XmlRoot("nfeCabecMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeStatusServico2", IsNullable:=False)> _
Public Class StatusServico2CabecMsg
    Inherits SoapHeader
    Public Property cUF As String
    Public Property versaoDados As String
End Class

<WebServiceBinding(Name:="NfeStatusServico2Soap", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeStatusServico2")> _
Public Class StatusServico2
    Inherits SefazSoapClient

    Private cabecMsg As StatusServico2CabecMsg

    ''' <summary>Set late-bound by setCabecalhoWS with the state's own nfeCabecMsg, kept as this service's header.</summary>
    Public Property nfeCabecMsgValue As StatusServico2CabecMsg
        Get
            Return cabecMsg
        End Get
        Set(value As StatusServico2CabecMsg)
            cabecMsg = If(value Is Nothing, Nothing, New StatusServico2CabecMsg With {.cUF = value.cUF, .versaoDados = value.versaoDados})
        End Set
    End Property

    <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut)> _
    <SoapDocumentMethod("http://www.portalfiscal.inf.br/nfe/wsdl/NfeStatusServico2/nfeStatusServicoNF", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Bare)> _
    Public Function nfeStatusServicoNF(<XmlElement([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeStatusServico2")> ByVal nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeStatusServico2", IsNullable:=True)> XmlNode
        Return InvokeOperation("nfeStatusServicoNF", nfeDadosMsg)
    End Function

    <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut)> _
    <SoapDocumentMethod("http://www.portalfiscal.inf.br/nfe/wsdl/NfeStatusServico2/nfeStatusServicoNF2", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Bare)> _
    Public Function nfeStatusServicoNF2(<XmlElement([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeStatusServico2")> ByVal nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeStatusServico2", IsNullable:=True)> XmlNode
        Return InvokeOperation("nfeStatusServicoNF2", nfeDadosMsg)
    End Function
End Class

''' <summary>Header of layout 3.10: state code and layout version of the message.</summary>
<XmlType([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeAutorizacao"), XmlRoot("nfeCabecMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeAutorizacao", IsNullable:=False)> _
Public Class AutorizacaoCabecMsg
    Inherits SoapHeader
    Public Property cUF As String
    Public Property versaoDados As String
End Class

<WebServiceBinding(Name:="NfeAutorizacaoSoap", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeAutorizacao")> _
Public Class Autorizacao
    Inherits SefazSoapClient

    Private cabecMsg As AutorizacaoCabecMsg

    ''' <summary>Set late-bound by setCabecalhoWS with the state's own nfeCabecMsg, kept as this service's header.</summary>
    Public Property nfeCabecMsgValue As AutorizacaoCabecMsg
        Get
            Return cabecMsg
        End Get
        Set(value As AutorizacaoCabecMsg)
            cabecMsg = If(value Is Nothing, Nothing, New AutorizacaoCabecMsg With {.cUF = value.cUF, .versaoDados = value.versaoDados})
        End Set
    End Property

    <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut)> _
    <SoapDocumentMethod("http://www.portalfiscal.inf.br/nfe/wsdl/NfeAutorizacao/nfeAutorizacaoLote", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Bare)> _
    Public Function nfeAutorizacaoLote(<XmlElement([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeAutorizacao")> ByVal nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeAutorizacao", IsNullable:=True)> XmlNode
        Return InvokeOperation("nfeAutorizacaoLote", nfeDadosMsg)
    End Function
End Class

''' <summary>Header of layout 3.10: state code and layout version of the message.</summary>
<XmlType([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeRetAutorizacao"), XmlRoot("nfeCabecMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeRetAutorizacao", IsNullable:=False)> _
Public Class RetAutorizacaoCabecMsg
    Inherits SoapHeader
    Public Property cUF As String
    Public Property versaoDados As String
End Class

<WebServiceBinding(Name:="NfeRetAutorizacaoSoap", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeRetAutorizacao")> _
Public Class RetAutorizacao
    Inherits SefazSoapClient

    Private cabecMsg As RetAutorizacaoCabecMsg

    ''' <summary>Set late-bound by setCabecalhoWS with the state's own nfeCabecMsg, kept as this service's header.</summary>
    Public Property nfeCabecMsgValue As RetAutorizacaoCabecMsg
        Get
            Return cabecMsg
        End Get
        Set(value As RetAutorizacaoCabecMsg)
            cabecMsg = If(value Is Nothing, Nothing, New RetAutorizacaoCabecMsg With {.cUF = value.cUF, .versaoDados = value.versaoDados})
        End Set
    End Property

    <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut)> _
    <SoapDocumentMethod("http://www.portalfiscal.inf.br/nfe/wsdl/NfeRetAutorizacao/nfeRetAutorizacaoLote", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Bare)> _
    Public Function nfeRetAutorizacaoLote(<XmlElement([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeRetAutorizacao")> ByVal nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeRetAutorizacao", IsNullable:=True)> XmlNode
        Return InvokeOperation("nfeRetAutorizacaoLote", nfeDadosMsg)
    End Function

    <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut)> _
    <SoapDocumentMethod("http://www.portalfiscal.inf.br/nfe/wsdl/NfeRetAutorizacao/nfeRetAutorizacao", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Bare)> _
    Public Function nfeRetAutorizacao(<XmlElement([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeRetAutorizacao")> ByVal nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeRetAutorizacao", IsNullable:=True)> XmlNode
        Return InvokeOperation("nfeRetAutorizacao", nfeDadosMsg)
    End Function
End Class

''' <summary>Header of layout 3.10: state code and layout version of the message.</summary>
<XmlType([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeConsulta2"), XmlRoot("nfeCabecMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeConsulta2", IsNullable:=False)> _
Public Class Consulta2CabecMsg
    Inherits SoapHeader
    Public Property cUF As String
    Public Property versaoDados As String
End Class

<WebServiceBinding(Name:="NfeConsulta2Soap", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeConsulta2")> _
Public Class Consulta2
    Inherits SefazSoapClient

    Private cabecMsg As Consulta2CabecMsg

    ''' <summary>Set late-bound by setCabecalhoWS with the state's own nfeCabecMsg, kept as this service's header.</summary>
    Public Property nfeCabecMsgValue As Consulta2CabecMsg
        Get
            Return cabecMsg
        End Get
        Set(value As Consulta2CabecMsg)
            cabecMsg = If(value Is Nothing, Nothing, New Consulta2CabecMsg With {.cUF = value.cUF, .versaoDados = value.versaoDados})
        End Set
    End Property

    <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut)> _
    <SoapDocumentMethod("http://www.portalfiscal.inf.br/nfe/wsdl/NfeConsulta2/nfeConsultaNF", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Bare)> _
    Public Function nfeConsultaNF(<XmlElement([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeConsulta2")> ByVal nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeConsulta2", IsNullable:=True)> XmlNode
        Return InvokeOperation("nfeConsultaNF", nfeDadosMsg)
    End Function

    <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut)> _
    <SoapDocumentMethod("http://www.portalfiscal.inf.br/nfe/wsdl/NfeConsulta2/nfeConsultaNF2", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Bare)> _
    Public Function nfeConsultaNF2(<XmlElement([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeConsulta2")> ByVal nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeConsulta2", IsNullable:=True)> XmlNode
        Return InvokeOperation("nfeConsultaNF2", nfeDadosMsg)
    End Function
End Class

''' <summary>Header of layout 3.10: state code and layout version of the message.</summary>
<XmlType([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/RecepcaoEvento"), XmlRoot("nfeCabecMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/RecepcaoEvento", IsNullable:=False)> _
Public Class RecepcaoEventoCabecMsg
    Inherits SoapHeader
    Public Property cUF As String
    Public Property versaoDados As String
End Class

<WebServiceBinding(Name:="RecepcaoEventoSoap", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/RecepcaoEvento")> _
Public Class RecepcaoEvento
    Inherits SefazSoapClient

    Private cabecMsg As RecepcaoEventoCabecMsg

    ''' <summary>Set late-bound by setCabecalhoWS with the state's own nfeCabecMsg, kept as this service's header.</summary>
    Public Property nfeCabecMsgValue As RecepcaoEventoCabecMsg
        Get
            Return cabecMsg
        End Get
        Set(value As RecepcaoEventoCabecMsg)
            cabecMsg = If(value Is Nothing, Nothing, New RecepcaoEventoCabecMsg With {.cUF = value.cUF, .versaoDados = value.versaoDados})
        End Set
    End Property

    <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut)> _
    <SoapDocumentMethod("http://www.portalfiscal.inf.br/nfe/wsdl/RecepcaoEvento/nfeRecepcaoEvento", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Bare)> _
    Public Function nfeRecepcaoEvento(<XmlElement([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/RecepcaoEvento")> ByVal nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/RecepcaoEvento", IsNullable:=True)> XmlNode
        Return InvokeOperation("nfeRecepcaoEvento", nfeDadosMsg)
    End Function

    <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut)> _
    <SoapDocumentMethod("http://www.portalfiscal.inf.br/nfe/wsdl/RecepcaoEvento/nfeRecepcaoEventoNF", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Bare)> _
    Public Function nfeRecepcaoEventoNF(<XmlElement([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/RecepcaoEvento")> ByVal nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/RecepcaoEvento", IsNullable:=True)> XmlNode
        Return InvokeOperation("nfeRecepcaoEventoNF", nfeDadosMsg)
    End Function
End Class

''' <summary>Header of layout 3.10: state code and layout version of the message.</summary>
<XmlType([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeInutilizacao2"), XmlRoot("nfeCabecMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeInutilizacao2", IsNullable:=False)> _
Public Class Inutilizacao2CabecMsg
    Inherits SoapHeader
    Public Property cUF As String
    Public Property versaoDados As String
End Class

<WebServiceBinding(Name:="NfeInutilizacao2Soap", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeInutilizacao2")> _
Public Class Inutilizacao2
    Inherits SefazSoapClient

    Private cabecMsg As Inutilizacao2CabecMsg

    ''' <summary>Set late-bound by setCabecalhoWS with the state's own nfeCabecMsg, kept as this service's header.</summary>
    Public Property nfeCabecMsgValue As Inutilizacao2CabecMsg
        Get
            Return cabecMsg
        End Get
        Set(value As Inutilizacao2CabecMsg)
            cabecMsg = If(value Is Nothing, Nothing, New Inutilizacao2CabecMsg With {.cUF = value.cUF, .versaoDados = value.versaoDados})
        End Set
    End Property

    <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut)> _
    <SoapDocumentMethod("http://www.portalfiscal.inf.br/nfe/wsdl/NfeInutilizacao2/nfeInutilizacaoNF", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Bare)> _
    Public Function nfeInutilizacaoNF(<XmlElement([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeInutilizacao2")> ByVal nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeInutilizacao2", IsNullable:=True)> XmlNode
        Return InvokeOperation("nfeInutilizacaoNF", nfeDadosMsg)
    End Function

    <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut)> _
    <SoapDocumentMethod("http://www.portalfiscal.inf.br/nfe/wsdl/NfeInutilizacao2/nfeInutilizacaoNF2", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Bare)> _
    Public Function nfeInutilizacaoNF2(<XmlElement([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeInutilizacao2")> ByVal nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeInutilizacao2", IsNullable:=True)> XmlNode
        Return InvokeOperation("nfeInutilizacaoNF2", nfeDadosMsg)
    End Function
End Class

''' <summary>Header of layout 3.10: state code and layout version of the message.</summary>
<XmlType([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/CadConsultaCadastro2"), XmlRoot("nfeCabecMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/CadConsultaCadastro2", IsNullable:=False)> _
Public Class ConsultaCadastro2CabecMsg
    Inherits SoapHeader
    Public Property cUF As String
    Public Property versaoDados As String
End Class

<WebServiceBinding(Name:="CadConsultaCadastro2Soap", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/CadConsultaCadastro2")> _
Public Class ConsultaCadastro2
    Inherits SefazSoapClient

    Private cabecMsg As ConsultaCadastro2CabecMsg

    ''' <summary>Set late-bound by setCabecalhoWS with the state's own nfeCabecMsg, kept as this service's header.</summary>
    Public Property nfeCabecMsgValue As ConsultaCadastro2CabecMsg
        Get
            Return cabecMsg
        End Get
        Set(value As ConsultaCadastro2CabecMsg)
            cabecMsg = If(value Is Nothing, Nothing, New ConsultaCadastro2CabecMsg With {.cUF = value.cUF, .versaoDados = value.versaoDados})
        End Set
    End Property

    <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut)> _
    <SoapDocumentMethod("http://www.portalfiscal.inf.br/nfe/wsdl/CadConsultaCadastro2/consultaCadastro2", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Bare)> _
    Public Function consultaCadastro2(<XmlElement([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/CadConsultaCadastro2")> ByVal nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/CadConsultaCadastro2", IsNullable:=True)> XmlNode
        Return InvokeOperation("consultaCadastro2", nfeDadosMsg)
    End Function
End Class

''' <summary>Header of layout 3.10: state code and layout version of the message.</summary>
<XmlType([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeDownloadNF"), XmlRoot("nfeCabecMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeDownloadNF", IsNullable:=False)> _
Public Class DownloadNF310CabecMsg
    Inherits SoapHeader
    Public Property cUF As String
    Public Property versaoDados As String
End Class

<WebServiceBinding(Name:="NfeDownloadNFSoap", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeDownloadNF")> _
Public Class DownloadNF310
    Inherits SefazSoapClient

    Private cabecMsg As DownloadNF310CabecMsg

    ''' <summary>Set late-bound by setCabecalhoWS with the state's own nfeCabecMsg, kept as this service's header.</summary>
    Public Property nfeCabecMsgValue As DownloadNF310CabecMsg
        Get
            Return cabecMsg
        End Get
        Set(value As DownloadNF310CabecMsg)
            cabecMsg = If(value Is Nothing, Nothing, New DownloadNF310CabecMsg With {.cUF = value.cUF, .versaoDados = value.versaoDados})
        End Set
    End Property

    <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut)> _
    <SoapDocumentMethod("http://www.portalfiscal.inf.br/nfe/wsdl/NfeDownloadNF/nfeDownloadNF", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Bare)> _
    Public Function nfeDownloadNF(<XmlElement([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeDownloadNF")> ByVal nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeDownloadNF", IsNullable:=True)> XmlNode
        Return InvokeOperation("nfeDownloadNF", nfeDadosMsg)
    End Function
End Class
End Namespace
