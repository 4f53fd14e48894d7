Option Strict On
Option Explicit On

Namespace wsCorreiosBuscaCEP

    ' The wrapped request and reply messages of the postal lookup service's four operations (the
    ' contract wsCorreiosSoap and its client wsCorreiosSoapClient pass them): each holds its body
    ' element (the operation's name, or name & "Response") in the service's namespace.

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=False)>  _
    Public Class getEnderecoByCEPRequest
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="getEnderecoByCEP", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As getEnderecoByCEPRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class getEnderecoByCEPRequestBody
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=0)>  _
        Public CEP As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=False)>  _
    Public Class getEnderecoByCEPResponse
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="getEnderecoByCEPResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As getEnderecoByCEPResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class getEnderecoByCEPResponseBody
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=0)>  _
        Public getEnderecoByCEPResult As ModeloCEP
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=False)>  _
    Public Class getEnderecoByCEPJSONRequest
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="getEnderecoByCEPJSON", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As getEnderecoByCEPJSONRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class getEnderecoByCEPJSONRequestBody
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=0)>  _
        Public CEP As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=False)>  _
    Public Class getEnderecoByCEPJSONResponse
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="getEnderecoByCEPJSONResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As getEnderecoByCEPJSONResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class getEnderecoByCEPJSONResponseBody
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=0)>  _
        Public getEnderecoByCEPJSONResult As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=False)>  _
    Public Class getCidadeByCodigoRequest
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="getCidadeByCodigo", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As getCidadeByCodigoRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class getCidadeByCodigoRequestBody
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=0)>  _
        Public cCidade As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=False)>  _
    Public Class getCidadeByCodigoResponse
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="getCidadeByCodigoResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As getCidadeByCodigoResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class getCidadeByCodigoResponseBody
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=0)>  _
        Public getCidadeByCodigoResult As ModeloCidade
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=False)>  _
    Public Class getCidadesByUFRequest
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="getCidadesByUF", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As getCidadesByUFRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class getCidadesByUFRequestBody
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=0)>  _
        Public UF As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=False)>  _
    Public Class getCidadesByUFResponse
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="getCidadesByUFResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As getCidadesByUFResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class getCidadesByUFResponseBody
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=0)>  _
        Public getCidadesByUFResult As ArrayOfGetCidadesRet
    End Class

End Namespace
