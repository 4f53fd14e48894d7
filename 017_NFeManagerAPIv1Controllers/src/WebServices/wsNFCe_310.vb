' Gerado por WebServices/gerar-clientes.sh: clientes SOAP 3.10 de NFC-e (um namespace por UF e servico).
Imports System.Web.Services.Description.SoapBindingUse
Imports System.Web.Services.Protocols
Imports System.Xml
Imports System.Xml.Serialization

Namespace wsNFCe_AM_NfeStatusServico
    <System.ComponentModel.DesignerCategory("code"), System.Web.Services.WebServiceBinding(Name:="NfeStatusServico2Soap", [Namespace]:=NfeStatusServico2.W)>
    Public Class NfeStatusServico2
        Inherits SoapHttpClientProtocol
        Friend Const W As String = "http://www.portalfiscal.inf.br/nfe/wsdl/NfeStatusServico2"
        Public nfeCabecMsgValue As nfeCabecMsg
        <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut), SoapDocumentMethod(W & "/nfeStatusServicoNF2", Use:=Literal, ParameterStyle:=SoapParameterStyle.Bare)>
        Public Function nfeStatusServicoNF2(<XmlElement([Namespace]:=W)> nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:=W)> XmlNode
            Return CType(Me.Invoke("nfeStatusServicoNF2", New Object() {nfeDadosMsg})(0), XmlNode)
        End Function
    End Class
    <XmlType([Namespace]:=NfeStatusServico2.W), XmlRoot([Namespace]:=NfeStatusServico2.W, IsNullable:=False)>
    Public Class nfeCabecMsg
        Inherits SoapHeader
        Public cUF As String
        Public versaoDados As String
    End Class
End Namespace

Namespace wsNFCe_AM_NFeAutorizacao
    <System.ComponentModel.DesignerCategory("code"), System.Web.Services.WebServiceBinding(Name:="NfeAutorizacaoSoap", [Namespace]:=NfeAutorizacao.W)>
    Public Class NfeAutorizacao
        Inherits SoapHttpClientProtocol
        Friend Const W As String = "http://www.portalfiscal.inf.br/nfe/wsdl/NfeAutorizacao"
        Public nfeCabecMsgValue As nfeCabecMsg
        <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut), SoapDocumentMethod(W & "/nfeAutorizacaoLote", Use:=Literal, ParameterStyle:=SoapParameterStyle.Bare)>
        Public Function nfeAutorizacaoLote(<XmlElement([Namespace]:=W)> nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:=W)> XmlNode
            Return CType(Me.Invoke("nfeAutorizacaoLote", New Object() {nfeDadosMsg})(0), XmlNode)
        End Function
    End Class
    <XmlType([Namespace]:=NfeAutorizacao.W), XmlRoot([Namespace]:=NfeAutorizacao.W, IsNullable:=False)>
    Public Class nfeCabecMsg
        Inherits SoapHeader
        Public cUF As String
        Public versaoDados As String
    End Class
End Namespace

Namespace wsNFCe_AM_NFeRetAutorizacao
    <System.ComponentModel.DesignerCategory("code"), System.Web.Services.WebServiceBinding(Name:="NfeRetAutorizacaoSoap", [Namespace]:=NfeRetAutorizacao.W)>
    Public Class NfeRetAutorizacao
        Inherits SoapHttpClientProtocol
        Friend Const W As String = "http://www.portalfiscal.inf.br/nfe/wsdl/NfeRetAutorizacao"
        Public nfeCabecMsgValue As nfeCabecMsg
        <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut), SoapDocumentMethod(W & "/nfeRetAutorizacaoLote", Use:=Literal, ParameterStyle:=SoapParameterStyle.Bare)>
        Public Function nfeRetAutorizacaoLote(<XmlElement([Namespace]:=W)> nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:=W)> XmlNode
            Return CType(Me.Invoke("nfeRetAutorizacaoLote", New Object() {nfeDadosMsg})(0), XmlNode)
        End Function
    End Class
    <XmlType([Namespace]:=NfeRetAutorizacao.W), XmlRoot([Namespace]:=NfeRetAutorizacao.W, IsNullable:=False)>
    Public Class nfeCabecMsg
        Inherits SoapHeader
        Public cUF As String
        Public versaoDados As String
    End Class
End Namespace

Namespace wsNFCe_AM_NfeConsultaProtocolo
    <System.ComponentModel.DesignerCategory("code"), System.Web.Services.WebServiceBinding(Name:="NfeConsulta2Soap", [Namespace]:=NfeConsulta2.W)>
    Public Class NfeConsulta2
        Inherits SoapHttpClientProtocol
        Friend Const W As String = "http://www.portalfiscal.inf.br/nfe/wsdl/NfeConsulta2"
        Public nfeCabecMsgValue As nfeCabecMsg
        <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut), SoapDocumentMethod(W & "/nfeConsultaNF2", Use:=Literal, ParameterStyle:=SoapParameterStyle.Bare)>
        Public Function nfeConsultaNF2(<XmlElement([Namespace]:=W)> nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:=W)> XmlNode
            Return CType(Me.Invoke("nfeConsultaNF2", New Object() {nfeDadosMsg})(0), XmlNode)
        End Function
    End Class
    <XmlType([Namespace]:=NfeConsulta2.W), XmlRoot([Namespace]:=NfeConsulta2.W, IsNullable:=False)>
    Public Class nfeCabecMsg
        Inherits SoapHeader
        Public cUF As String
        Public versaoDados As String
    End Class
End Namespace

Namespace wsNFCe_AM_RecepcaoEvento
    <System.ComponentModel.DesignerCategory("code"), System.Web.Services.WebServiceBinding(Name:="RecepcaoEventoSoap", [Namespace]:=RecepcaoEvento.W)>
    Public Class RecepcaoEvento
        Inherits SoapHttpClientProtocol
        Friend Const W As String = "http://www.portalfiscal.inf.br/nfe/wsdl/RecepcaoEvento"
        Public nfeCabecMsgValue As nfeCabecMsg
        <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut), SoapDocumentMethod(W & "/nfeRecepcaoEvento", Use:=Literal, ParameterStyle:=SoapParameterStyle.Bare)>
        Public Function nfeRecepcaoEvento(<XmlElement([Namespace]:=W)> nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:=W)> XmlNode
            Return CType(Me.Invoke("nfeRecepcaoEvento", New Object() {nfeDadosMsg})(0), XmlNode)
        End Function
    End Class
    <XmlType([Namespace]:=RecepcaoEvento.W), XmlRoot([Namespace]:=RecepcaoEvento.W, IsNullable:=False)>
    Public Class nfeCabecMsg
        Inherits SoapHeader
        Public cUF As String
        Public versaoDados As String
    End Class
End Namespace

Namespace wsNFCe_AM_NfeInutilizacao
    <System.ComponentModel.DesignerCategory("code"), System.Web.Services.WebServiceBinding(Name:="NfeInutilizacao2Soap", [Namespace]:=NfeInutilizacao2.W)>
    Public Class NfeInutilizacao2
        Inherits SoapHttpClientProtocol
        Friend Const W As String = "http://www.portalfiscal.inf.br/nfe/wsdl/NfeInutilizacao2"
        Public nfeCabecMsgValue As nfeCabecMsg
        <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut), SoapDocumentMethod(W & "/nfeInutilizacaoNF2", Use:=Literal, ParameterStyle:=SoapParameterStyle.Bare)>
        Public Function nfeInutilizacaoNF2(<XmlElement([Namespace]:=W)> nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:=W)> XmlNode
            Return CType(Me.Invoke("nfeInutilizacaoNF2", New Object() {nfeDadosMsg})(0), XmlNode)
        End Function
    End Class
    <XmlType([Namespace]:=NfeInutilizacao2.W), XmlRoot([Namespace]:=NfeInutilizacao2.W, IsNullable:=False)>
    Public Class nfeCabecMsg
        Inherits SoapHeader
        Public cUF As String
        Public versaoDados As String
    End Class
End Namespace

Namespace wsNFCe_PR_NfeStatusServico
    <System.ComponentModel.DesignerCategory("code"), System.Web.Services.WebServiceBinding(Name:="NfeStatusServico3Soap", [Namespace]:=NfeStatusServico3.W)>
    Public Class NfeStatusServico3
        Inherits SoapHttpClientProtocol
        Friend Const W As String = "http://www.portalfiscal.inf.br/nfe/wsdl/NfeStatusServico2"
        Public nfeCabecMsgValue As nfeCabecMsg
        <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut), SoapDocumentMethod(W & "/nfeStatusServicoNF2", Use:=Literal, ParameterStyle:=SoapParameterStyle.Bare)>
        Public Function nfeStatusServicoNF2(<XmlElement([Namespace]:=W)> nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:=W)> XmlNode
            Return CType(Me.Invoke("nfeStatusServicoNF2", New Object() {nfeDadosMsg})(0), XmlNode)
        End Function
    End Class
    <XmlType([Namespace]:=NfeStatusServico3.W), XmlRoot([Namespace]:=NfeStatusServico3.W, IsNullable:=False)>
    Public Class nfeCabecMsg
        Inherits SoapHeader
        Public cUF As String
        Public versaoDados As String
    End Class
End Namespace

Namespace wsNFCe_PR_NFeAutorizacao
    <System.ComponentModel.DesignerCategory("code"), System.Web.Services.WebServiceBinding(Name:="NfeAutorizacao3Soap", [Namespace]:=NfeAutorizacao3.W)>
    Public Class NfeAutorizacao3
        Inherits SoapHttpClientProtocol
        Friend Const W As String = "http://www.portalfiscal.inf.br/nfe/wsdl/NfeAutorizacao"
        Public nfeCabecMsgValue As nfeCabecMsg
        <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut), SoapDocumentMethod(W & "/nfeAutorizacaoLote", Use:=Literal, ParameterStyle:=SoapParameterStyle.Bare)>
        Public Function nfeAutorizacaoLote(<XmlElement([Namespace]:=W)> nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:=W)> XmlNode
            Return CType(Me.Invoke("nfeAutorizacaoLote", New Object() {nfeDadosMsg})(0), XmlNode)
        End Function
    End Class
    <XmlType([Namespace]:=NfeAutorizacao3.W), XmlRoot([Namespace]:=NfeAutorizacao3.W, IsNullable:=False)>
    Public Class nfeCabecMsg
        Inherits SoapHeader
        Public cUF As String
        Public versaoDados As String
    End Class
End Namespace

Namespace wsNFCe_PR_NFeRetAutorizacao
    <System.ComponentModel.DesignerCategory("code"), System.Web.Services.WebServiceBinding(Name:="NfeRetAutorizacao3Soap", [Namespace]:=NfeRetAutorizacao3.W)>
    Public Class NfeRetAutorizacao3
        Inherits SoapHttpClientProtocol
        Friend Const W As String = "http://www.portalfiscal.inf.br/nfe/wsdl/NfeRetAutorizacao"
        Public nfeCabecMsgValue As nfeCabecMsg
        <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut), SoapDocumentMethod(W & "/nfeRetAutorizacaoLote", Use:=Literal, ParameterStyle:=SoapParameterStyle.Bare)>
        Public Function nfeRetAutorizacaoLote(<XmlElement([Namespace]:=W)> nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:=W)> XmlNode
            Return CType(Me.Invoke("nfeRetAutorizacaoLote", New Object() {nfeDadosMsg})(0), XmlNode)
        End Function
    End Class
    <XmlType([Namespace]:=NfeRetAutorizacao3.W), XmlRoot([Namespace]:=NfeRetAutorizacao3.W, IsNullable:=False)>
    Public Class nfeCabecMsg
        Inherits SoapHeader
        Public cUF As String
        Public versaoDados As String
    End Class
End Namespace

Namespace wsNFCe_PR_NfeConsultaProtocolo
    <System.ComponentModel.DesignerCategory("code"), System.Web.Services.WebServiceBinding(Name:="NfeConsulta3Soap", [Namespace]:=NfeConsulta3.W)>
    Public Class NfeConsulta3
        Inherits SoapHttpClientProtocol
        Friend Const W As String = "http://www.portalfiscal.inf.br/nfe/wsdl/NfeConsulta2"
        Public nfeCabecMsgValue As nfeCabecMsg
        <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut), SoapDocumentMethod(W & "/nfeConsultaNF2", Use:=Literal, ParameterStyle:=SoapParameterStyle.Bare)>
        Public Function nfeConsultaNF2(<XmlElement([Namespace]:=W)> nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:=W)> XmlNode
            Return CType(Me.Invoke("nfeConsultaNF2", New Object() {nfeDadosMsg})(0), XmlNode)
        End Function
    End Class
    <XmlType([Namespace]:=NfeConsulta3.W), XmlRoot([Namespace]:=NfeConsulta3.W, IsNullable:=False)>
    Public Class nfeCabecMsg
        Inherits SoapHeader
        Public cUF As String
        Public versaoDados As String
    End Class
End Namespace

Namespace wsNFCe_PR_RecepcaoEvento
    <System.ComponentModel.DesignerCategory("code"), System.Web.Services.WebServiceBinding(Name:="RecepcaoEventoSoap", [Namespace]:=RecepcaoEvento.W)>
    Public Class RecepcaoEvento
        Inherits SoapHttpClientProtocol
        Friend Const W As String = "http://www.portalfiscal.inf.br/nfe/wsdl/RecepcaoEvento"
        Public nfeCabecMsgValue As nfeCabecMsg
        <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut), SoapDocumentMethod(W & "/nfeRecepcaoEvento", Use:=Literal, ParameterStyle:=SoapParameterStyle.Bare)>
        Public Function nfeRecepcaoEvento(<XmlElement([Namespace]:=W)> nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:=W)> XmlNode
            Return CType(Me.Invoke("nfeRecepcaoEvento", New Object() {nfeDadosMsg})(0), XmlNode)
        End Function
    End Class
    <XmlType([Namespace]:=RecepcaoEvento.W), XmlRoot([Namespace]:=RecepcaoEvento.W, IsNullable:=False)>
    Public Class nfeCabecMsg
        Inherits SoapHeader
        Public cUF As String
        Public versaoDados As String
    End Class
End Namespace

Namespace wsNFCe_PR_NfeInutilizacao
    <System.ComponentModel.DesignerCategory("code"), System.Web.Services.WebServiceBinding(Name:="NfeInutilizacao3Soap", [Namespace]:=NfeInutilizacao3.W)>
    Public Class NfeInutilizacao3
        Inherits SoapHttpClientProtocol
        Friend Const W As String = "http://www.portalfiscal.inf.br/nfe/wsdl/NfeInutilizacao2"
        Public nfeCabecMsgValue As nfeCabecMsg
        <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut), SoapDocumentMethod(W & "/nfeInutilizacaoNF2", Use:=Literal, ParameterStyle:=SoapParameterStyle.Bare)>
        Public Function nfeInutilizacaoNF2(<XmlElement([Namespace]:=W)> nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:=W)> XmlNode
            Return CType(Me.Invoke("nfeInutilizacaoNF2", New Object() {nfeDadosMsg})(0), XmlNode)
        End Function
    End Class
    <XmlType([Namespace]:=NfeInutilizacao3.W), XmlRoot([Namespace]:=NfeInutilizacao3.W, IsNullable:=False)>
    Public Class nfeCabecMsg
        Inherits SoapHeader
        Public cUF As String
        Public versaoDados As String
    End Class
End Namespace

Namespace wsNFCe_MT_NfeStatusServico
    <System.ComponentModel.DesignerCategory("code"), System.Web.Services.WebServiceBinding(Name:="NfeStatusServico2Soap", [Namespace]:=NfeStatusServico2.W)>
    Public Class NfeStatusServico2
        Inherits SoapHttpClientProtocol
        Friend Const W As String = "http://www.portalfiscal.inf.br/nfe/wsdl/NfeStatusServico2"
        Public nfeCabecMsgValue As nfeCabecMsg
        <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut), SoapDocumentMethod(W & "/nfeStatusServicoNF2", Use:=Literal, ParameterStyle:=SoapParameterStyle.Bare)>
        Public Function nfeStatusServicoNF2(<XmlElement([Namespace]:=W)> nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:=W)> XmlNode
            Return CType(Me.Invoke("nfeStatusServicoNF2", New Object() {nfeDadosMsg})(0), XmlNode)
        End Function
    End Class
    <XmlType([Namespace]:=NfeStatusServico2.W), XmlRoot([Namespace]:=NfeStatusServico2.W, IsNullable:=False)>
    Public Class nfeCabecMsg
        Inherits SoapHeader
        Public cUF As String
        Public versaoDados As String
    End Class
End Namespace

Namespace wsNFCe_MT_NFeAutorizacao
    <System.ComponentModel.DesignerCategory("code"), System.Web.Services.WebServiceBinding(Name:="NfeAutorizacaoSoap", [Namespace]:=NfeAutorizacao.W)>
    Public Class NfeAutorizacao
        Inherits SoapHttpClientProtocol
        Friend Const W As String = "http://www.portalfiscal.inf.br/nfe/wsdl/NfeAutorizacao"
        Public nfeCabecMsgValue As nfeCabecMsg
        <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut), SoapDocumentMethod(W & "/nfeAutorizacaoLote", Use:=Literal, ParameterStyle:=SoapParameterStyle.Bare)>
        Public Function nfeAutorizacaoLote(<XmlElement([Namespace]:=W)> nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:=W)> XmlNode
            Return CType(Me.Invoke("nfeAutorizacaoLote", New Object() {nfeDadosMsg})(0), XmlNode)
        End Function
    End Class
    <XmlType([Namespace]:=NfeAutorizacao.W), XmlRoot([Namespace]:=NfeAutorizacao.W, IsNullable:=False)>
    Public Class nfeCabecMsg
        Inherits SoapHeader
        Public cUF As String
        Public versaoDados As String
    End Class
End Namespace

Namespace wsNFCe_MT_NFeRetAutorizacao
    <System.ComponentModel.DesignerCategory("code"), System.Web.Services.WebServiceBinding(Name:="NfeRetAutorizacaoSoap", [Namespace]:=NfeRetAutorizacao.W)>
    Public Class NfeRetAutorizacao
        Inherits SoapHttpClientProtocol
        Friend Const W As String = "http://www.portalfiscal.inf.br/nfe/wsdl/NfeRetAutorizacao"
        Public nfeCabecMsgValue As nfeCabecMsg
        <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut), SoapDocumentMethod(W & "/nfeRetAutorizacaoLote", Use:=Literal, ParameterStyle:=SoapParameterStyle.Bare)>
        Public Function nfeRetAutorizacaoLote(<XmlElement([Namespace]:=W)> nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:=W)> XmlNode
            Return CType(Me.Invoke("nfeRetAutorizacaoLote", New Object() {nfeDadosMsg})(0), XmlNode)
        End Function
    End Class
    <XmlType([Namespace]:=NfeRetAutorizacao.W), XmlRoot([Namespace]:=NfeRetAutorizacao.W, IsNullable:=False)>
    Public Class nfeCabecMsg
        Inherits SoapHeader
        Public cUF As String
        Public versaoDados As String
    End Class
End Namespace

Namespace wsNFCe_MT_NfeConsultaProtocolo
    <System.ComponentModel.DesignerCategory("code"), System.Web.Services.WebServiceBinding(Name:="NfeConsulta2Soap", [Namespace]:=NfeConsulta2.W)>
    Public Class NfeConsulta2
        Inherits SoapHttpClientProtocol
        Friend Const W As String = "http://www.portalfiscal.inf.br/nfe/wsdl/NfeConsulta2"
        Public nfeCabecMsgValue As nfeCabecMsg
        <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut), SoapDocumentMethod(W & "/nfeConsultaNF2", Use:=Literal, ParameterStyle:=SoapParameterStyle.Bare)>
        Public Function nfeConsultaNF2(<XmlElement([Namespace]:=W)> nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:=W)> XmlNode
            Return CType(Me.Invoke("nfeConsultaNF2", New Object() {nfeDadosMsg})(0), XmlNode)
        End Function
    End Class
    <XmlType([Namespace]:=NfeConsulta2.W), XmlRoot([Namespace]:=NfeConsulta2.W, IsNullable:=False)>
    Public Class nfeCabecMsg
        Inherits SoapHeader
        Public cUF As String
        Public versaoDados As String
    End Class
End Namespace

Namespace wsNFCe_MT_RecepcaoEvento
    <System.ComponentModel.DesignerCategory("code"), System.Web.Services.WebServiceBinding(Name:="RecepcaoEventoSoap", [Namespace]:=RecepcaoEvento.W)>
    Public Class RecepcaoEvento
        Inherits SoapHttpClientProtocol
        Friend Const W As String = "http://www.portalfiscal.inf.br/nfe/wsdl/RecepcaoEvento"
        Public nfeCabecMsgValue As nfeCabecMsg
        <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut), SoapDocumentMethod(W & "/nfeRecepcaoEvento", Use:=Literal, ParameterStyle:=SoapParameterStyle.Bare)>
        Public Function nfeRecepcaoEvento(<XmlElement([Namespace]:=W)> nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:=W)> XmlNode
            Return CType(Me.Invoke("nfeRecepcaoEvento", New Object() {nfeDadosMsg})(0), XmlNode)
        End Function
    End Class
    <XmlType([Namespace]:=RecepcaoEvento.W), XmlRoot([Namespace]:=RecepcaoEvento.W, IsNullable:=False)>
    Public Class nfeCabecMsg
        Inherits SoapHeader
        Public cUF As String
        Public versaoDados As String
    End Class
End Namespace

Namespace wsNFCe_MT_NfeInutilizacao
    <System.ComponentModel.DesignerCategory("code"), System.Web.Services.WebServiceBinding(Name:="NfeInutilizacao2Soap", [Namespace]:=NfeInutilizacao2.W)>
    Public Class NfeInutilizacao2
        Inherits SoapHttpClientProtocol
        Friend Const W As String = "http://www.portalfiscal.inf.br/nfe/wsdl/NfeInutilizacao2"
        Public nfeCabecMsgValue As nfeCabecMsg
        <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut), SoapDocumentMethod(W & "/nfeInutilizacaoNF2", Use:=Literal, ParameterStyle:=SoapParameterStyle.Bare)>
        Public Function nfeInutilizacaoNF2(<XmlElement([Namespace]:=W)> nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:=W)> XmlNode
            Return CType(Me.Invoke("nfeInutilizacaoNF2", New Object() {nfeDadosMsg})(0), XmlNode)
        End Function
    End Class
    <XmlType([Namespace]:=NfeInutilizacao2.W), XmlRoot([Namespace]:=NfeInutilizacao2.W, IsNullable:=False)>
    Public Class nfeCabecMsg
        Inherits SoapHeader
        Public cUF As String
        Public versaoDados As String
    End Class
End Namespace

Namespace wsNFCe_RS_NfeStatusServico
    <System.ComponentModel.DesignerCategory("code"), System.Web.Services.WebServiceBinding(Name:="NfeStatusServico2Soap", [Namespace]:=NfeStatusServico2.W)>
    Public Class NfeStatusServico2
        Inherits SoapHttpClientProtocol
        Friend Const W As String = "http://www.portalfiscal.inf.br/nfe/wsdl/NfeStatusServico2"
        Public nfeCabecMsgValue As nfeCabecMsg
        <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut), SoapDocumentMethod(W & "/nfeStatusServicoNF2", Use:=Literal, ParameterStyle:=SoapParameterStyle.Bare)>
        Public Function nfeStatusServicoNF2(<XmlElement([Namespace]:=W)> nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:=W)> XmlNode
            Return CType(Me.Invoke("nfeStatusServicoNF2", New Object() {nfeDadosMsg})(0), XmlNode)
        End Function
    End Class
    <XmlType([Namespace]:=NfeStatusServico2.W), XmlRoot([Namespace]:=NfeStatusServico2.W, IsNullable:=False)>
    Public Class nfeCabecMsg
        Inherits SoapHeader
        Public cUF As String
        Public versaoDados As String
    End Class
End Namespace

Namespace wsNFCe_RS_NFeAutorizacao
    <System.ComponentModel.DesignerCategory("code"), System.Web.Services.WebServiceBinding(Name:="NfeAutorizacaoSoap", [Namespace]:=NfeAutorizacao.W)>
    Public Class NfeAutorizacao
        Inherits SoapHttpClientProtocol
        Friend Const W As String = "http://www.portalfiscal.inf.br/nfe/wsdl/NfeAutorizacao"
        Public nfeCabecMsgValue As nfeCabecMsg
        <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut), SoapDocumentMethod(W & "/nfeAutorizacaoLote", Use:=Literal, ParameterStyle:=SoapParameterStyle.Bare)>
        Public Function nfeAutorizacaoLote(<XmlElement([Namespace]:=W)> nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:=W)> XmlNode
            Return CType(Me.Invoke("nfeAutorizacaoLote", New Object() {nfeDadosMsg})(0), XmlNode)
        End Function
    End Class
    <XmlType([Namespace]:=NfeAutorizacao.W), XmlRoot([Namespace]:=NfeAutorizacao.W, IsNullable:=False)>
    Public Class nfeCabecMsg
        Inherits SoapHeader
        Public cUF As String
        Public versaoDados As String
    End Class
End Namespace

Namespace wsNFCe_RS_NFeRetAutorizacao
    <System.ComponentModel.DesignerCategory("code"), System.Web.Services.WebServiceBinding(Name:="NfeRetAutorizacaoSoap", [Namespace]:=NfeRetAutorizacao.W)>
    Public Class NfeRetAutorizacao
        Inherits SoapHttpClientProtocol
        Friend Const W As String = "http://www.portalfiscal.inf.br/nfe/wsdl/NfeRetAutorizacao"
        Public nfeCabecMsgValue As nfeCabecMsg
        <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut), SoapDocumentMethod(W & "/nfeRetAutorizacaoLote", Use:=Literal, ParameterStyle:=SoapParameterStyle.Bare)>
        Public Function nfeRetAutorizacaoLote(<XmlElement([Namespace]:=W)> nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:=W)> XmlNode
            Return CType(Me.Invoke("nfeRetAutorizacaoLote", New Object() {nfeDadosMsg})(0), XmlNode)
        End Function
    End Class
    <XmlType([Namespace]:=NfeRetAutorizacao.W), XmlRoot([Namespace]:=NfeRetAutorizacao.W, IsNullable:=False)>
    Public Class nfeCabecMsg
        Inherits SoapHeader
        Public cUF As String
        Public versaoDados As String
    End Class
End Namespace

Namespace wsNFCe_RS_NfeConsultaProtocolo
    <System.ComponentModel.DesignerCategory("code"), System.Web.Services.WebServiceBinding(Name:="NfeConsulta2Soap", [Namespace]:=NfeConsulta2.W)>
    Public Class NfeConsulta2
        Inherits SoapHttpClientProtocol
        Friend Const W As String = "http://www.portalfiscal.inf.br/nfe/wsdl/NfeConsulta2"
        Public nfeCabecMsgValue As nfeCabecMsg
        <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut), SoapDocumentMethod(W & "/nfeConsultaNF2", Use:=Literal, ParameterStyle:=SoapParameterStyle.Bare)>
        Public Function nfeConsultaNF2(<XmlElement([Namespace]:=W)> nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:=W)> XmlNode
            Return CType(Me.Invoke("nfeConsultaNF2", New Object() {nfeDadosMsg})(0), XmlNode)
        End Function
    End Class
    <XmlType([Namespace]:=NfeConsulta2.W), XmlRoot([Namespace]:=NfeConsulta2.W, IsNullable:=False)>
    Public Class nfeCabecMsg
        Inherits SoapHeader
        Public cUF As String
        Public versaoDados As String
    End Class
End Namespace

Namespace wsNFCe_RS_RecepcaoEvento
    <System.ComponentModel.DesignerCategory("code"), System.Web.Services.WebServiceBinding(Name:="RecepcaoEventoSoap", [Namespace]:=RecepcaoEvento.W)>
    Public Class RecepcaoEvento
        Inherits SoapHttpClientProtocol
        Friend Const W As String = "http://www.portalfiscal.inf.br/nfe/wsdl/RecepcaoEvento"
        Public nfeCabecMsgValue As nfeCabecMsg
        <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut), SoapDocumentMethod(W & "/nfeRecepcaoEvento", Use:=Literal, ParameterStyle:=SoapParameterStyle.Bare)>
        Public Function nfeRecepcaoEvento(<XmlElement([Namespace]:=W)> nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:=W)> XmlNode
            Return CType(Me.Invoke("nfeRecepcaoEvento", New Object() {nfeDadosMsg})(0), XmlNode)
        End Function
    End Class
    <XmlType([Namespace]:=RecepcaoEvento.W), XmlRoot([Namespace]:=RecepcaoEvento.W, IsNullable:=False)>
    Public Class nfeCabecMsg
        Inherits SoapHeader
        Public cUF As String
        Public versaoDados As String
    End Class
End Namespace

Namespace wsNFCe_RS_NfeInutilizacao
    <System.ComponentModel.DesignerCategory("code"), System.Web.Services.WebServiceBinding(Name:="NfeInutilizacao2Soap", [Namespace]:=NfeInutilizacao2.W)>
    Public Class NfeInutilizacao2
        Inherits SoapHttpClientProtocol
        Friend Const W As String = "http://www.portalfiscal.inf.br/nfe/wsdl/NfeInutilizacao2"
        Public nfeCabecMsgValue As nfeCabecMsg
        <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut), SoapDocumentMethod(W & "/nfeInutilizacaoNF2", Use:=Literal, ParameterStyle:=SoapParameterStyle.Bare)>
        Public Function nfeInutilizacaoNF2(<XmlElement([Namespace]:=W)> nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:=W)> XmlNode
            Return CType(Me.Invoke("nfeInutilizacaoNF2", New Object() {nfeDadosMsg})(0), XmlNode)
        End Function
    End Class
    <XmlType([Namespace]:=NfeInutilizacao2.W), XmlRoot([Namespace]:=NfeInutilizacao2.W, IsNullable:=False)>
    Public Class nfeCabecMsg
        Inherits SoapHeader
        Public cUF As String
        Public versaoDados As String
    End Class
End Namespace

Namespace wsNFCe_SVRS_NfeStatusServico
    <System.ComponentModel.DesignerCategory("code"), System.Web.Services.WebServiceBinding(Name:="NfeStatusServico2Soap", [Namespace]:=NfeStatusServico2.W)>
    Public Class NfeStatusServico2
        Inherits SoapHttpClientProtocol
        Friend Const W As String = "http://www.portalfiscal.inf.br/nfe/wsdl/NfeStatusServico2"
        Public nfeCabecMsgValue As nfeCabecMsg
        <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut), SoapDocumentMethod(W & "/nfeStatusServicoNF2", Use:=Literal, ParameterStyle:=SoapParameterStyle.Bare)>
        Public Function nfeStatusServicoNF2(<XmlElement([Namespace]:=W)> nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:=W)> XmlNode
            Return CType(Me.Invoke("nfeStatusServicoNF2", New Object() {nfeDadosMsg})(0), XmlNode)
        End Function
    End Class
    <XmlType([Namespace]:=NfeStatusServico2.W), XmlRoot([Namespace]:=NfeStatusServico2.W, IsNullable:=False)>
    Public Class nfeCabecMsg
        Inherits SoapHeader
        Public cUF As String
        Public versaoDados As String
    End Class
End Namespace

Namespace wsNFCe_SVRS_NFeAutorizacao
    <System.ComponentModel.DesignerCategory("code"), System.Web.Services.WebServiceBinding(Name:="NfeAutorizacaoSoap", [Namespace]:=NfeAutorizacao.W)>
    Public Class NfeAutorizacao
        Inherits SoapHttpClientProtocol
        Friend Const W As String = "http://www.portalfiscal.inf.br/nfe/wsdl/NfeAutorizacao"
        Public nfeCabecMsgValue As nfeCabecMsg
        <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut), SoapDocumentMethod(W & "/nfeAutorizacaoLote", Use:=Literal, ParameterStyle:=SoapParameterStyle.Bare)>
        Public Function nfeAutorizacaoLote(<XmlElement([Namespace]:=W)> nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:=W)> XmlNode
            Return CType(Me.Invoke("nfeAutorizacaoLote", New Object() {nfeDadosMsg})(0), XmlNode)
        End Function
    End Class
    <XmlType([Namespace]:=NfeAutorizacao.W), XmlRoot([Namespace]:=NfeAutorizacao.W, IsNullable:=False)>
    Public Class nfeCabecMsg
        Inherits SoapHeader
        Public cUF As String
        Public versaoDados As String
    End Class
End Namespace

Namespace wsNFCe_SVRS_NFeRetAutorizacao
    <System.ComponentModel.DesignerCategory("code"), System.Web.Services.WebServiceBinding(Name:="NfeRetAutorizacaoSoap", [Namespace]:=NfeRetAutorizacao.W)>
    Public Class NfeRetAutorizacao
        Inherits SoapHttpClientProtocol
        Friend Const W As String = "http://www.portalfiscal.inf.br/nfe/wsdl/NfeRetAutorizacao"
        Public nfeCabecMsgValue As nfeCabecMsg
        <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut), SoapDocumentMethod(W & "/nfeRetAutorizacaoLote", Use:=Literal, ParameterStyle:=SoapParameterStyle.Bare)>
        Public Function nfeRetAutorizacaoLote(<XmlElement([Namespace]:=W)> nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:=W)> XmlNode
            Return CType(Me.Invoke("nfeRetAutorizacaoLote", New Object() {nfeDadosMsg})(0), XmlNode)
        End Function
    End Class
    <XmlType([Namespace]:=NfeRetAutorizacao.W), XmlRoot([Namespace]:=NfeRetAutorizacao.W, IsNullable:=False)>
    Public Class nfeCabecMsg
        Inherits SoapHeader
        Public cUF As String
        Public versaoDados As String
    End Class
End Namespace

Namespace wsNFCe_SVRS_NfeConsultaProtocolo
    <System.ComponentModel.DesignerCategory("code"), System.Web.Services.WebServiceBinding(Name:="NfeConsulta2Soap", [Namespace]:=NfeConsulta2.W)>
    Public Class NfeConsulta2
        Inherits SoapHttpClientProtocol
        Friend Const W As String = "http://www.portalfiscal.inf.br/nfe/wsdl/NfeConsulta2"
        Public nfeCabecMsgValue As nfeCabecMsg
        <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut), SoapDocumentMethod(W & "/nfeConsultaNF2", Use:=Literal, ParameterStyle:=SoapParameterStyle.Bare)>
        Public Function nfeConsultaNF2(<XmlElement([Namespace]:=W)> nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:=W)> XmlNode
            Return CType(Me.Invoke("nfeConsultaNF2", New Object() {nfeDadosMsg})(0), XmlNode)
        End Function
    End Class
    <XmlType([Namespace]:=NfeConsulta2.W), XmlRoot([Namespace]:=NfeConsulta2.W, IsNullable:=False)>
    Public Class nfeCabecMsg
        Inherits SoapHeader
        Public cUF As String
        Public versaoDados As String
    End Class
End Namespace

Namespace wsNFCe_SVRS_RecepcaoEvento
    <System.ComponentModel.DesignerCategory("code"), System.Web.Services.WebServiceBinding(Name:="RecepcaoEventoSoap", [Namespace]:=RecepcaoEvento.W)>
    Public Class RecepcaoEvento
        Inherits SoapHttpClientProtocol
        Friend Const W As String = "http://www.portalfiscal.inf.br/nfe/wsdl/RecepcaoEvento"
        Public nfeCabecMsgValue As nfeCabecMsg
        <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut), SoapDocumentMethod(W & "/nfeRecepcaoEvento", Use:=Literal, ParameterStyle:=SoapParameterStyle.Bare)>
        Public Function nfeRecepcaoEvento(<XmlElement([Namespace]:=W)> nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:=W)> XmlNode
            Return CType(Me.Invoke("nfeRecepcaoEvento", New Object() {nfeDadosMsg})(0), XmlNode)
        End Function
    End Class
    <XmlType([Namespace]:=RecepcaoEvento.W), XmlRoot([Namespace]:=RecepcaoEvento.W, IsNullable:=False)>
    Public Class nfeCabecMsg
        Inherits SoapHeader
        Public cUF As String
        Public versaoDados As String
    End Class
End Namespace

Namespace wsNFCe_SVRS_NfeInutilizacao
    <System.ComponentModel.DesignerCategory("code"), System.Web.Services.WebServiceBinding(Name:="NfeInutilizacao2Soap", [Namespace]:=NfeInutilizacao2.W)>
    Public Class NfeInutilizacao2
        Inherits SoapHttpClientProtocol
        Friend Const W As String = "http://www.portalfiscal.inf.br/nfe/wsdl/NfeInutilizacao2"
        Public nfeCabecMsgValue As nfeCabecMsg
        <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut), SoapDocumentMethod(W & "/nfeInutilizacaoNF2", Use:=Literal, ParameterStyle:=SoapParameterStyle.Bare)>
        Public Function nfeInutilizacaoNF2(<XmlElement([Namespace]:=W)> nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:=W)> XmlNode
            Return CType(Me.Invoke("nfeInutilizacaoNF2", New Object() {nfeDadosMsg})(0), XmlNode)
        End Function
    End Class
    <XmlType([Namespace]:=NfeInutilizacao2.W), XmlRoot([Namespace]:=NfeInutilizacao2.W, IsNullable:=False)>
    Public Class nfeCabecMsg
        Inherits SoapHeader
        Public cUF As String
        Public versaoDados As String
    End Class
End Namespace
