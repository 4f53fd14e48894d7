Namespace wsRegistro

    ' The message and collection contracts of the wsRegistro SOAP client that Reference.vb and
    ' wsRegistroSoap.vb name (document/literal, namespace http://tempuri.org/).

    <System.Runtime.Serialization.CollectionDataContractAttribute(Name:="ArrayOfWsRegistroModSQL", [Namespace]:="http://tempuri.org/", ItemName:="wsRegistroModSQL"),
     System.SerializableAttribute()>
    Public Class ArrayOfWsRegistroModSQL
        Inherits System.Collections.Generic.List(Of wsRegistroModSQL)
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=False)>
    Public Class getSetRegistroRequest
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="getSetRegistro", [Namespace]:="http://tempuri.org/", Order:=0)>
        Public Body As getSetRegistroRequestBody

        Public Sub New()
        End Sub

        Public Sub New(ByVal Body As getSetRegistroRequestBody)
            Me.Body = Body
        End Sub
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=False)>
    Public Class getSetRegistroResponse
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="getSetRegistroResponse", [Namespace]:="http://tempuri.org/", Order:=0)>
        Public Body As getSetRegistroResponseBody

        Public Sub New()
        End Sub

        Public Sub New(ByVal Body As getSetRegistroResponseBody)
            Me.Body = Body
        End Sub
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>
    Public Class getSetRegistroResponseBody
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=0)>
        Public getSetRegistroResult As wsRegistroModStatus
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=False)>
    Public Class getSetRegistroJsonRequest
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="getSetRegistroJson", [Namespace]:="http://tempuri.org/", Order:=0)>
        Public Body As getSetRegistroJsonRequestBody

        Public Sub New()
        End Sub

        Public Sub New(ByVal Body As getSetRegistroJsonRequestBody)
            Me.Body = Body
        End Sub
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>
    Public Class getSetRegistroJsonRequestBody
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=0)>
        Public parametrosJson As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=False)>
    Public Class getSetRegistroJsonResponse
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="getSetRegistroJsonResponse", [Namespace]:="http://tempuri.org/", Order:=0)>
        Public Body As getSetRegistroJsonResponseBody

        Public Sub New()
        End Sub

        Public Sub New(ByVal Body As getSetRegistroJsonResponseBody)
            Me.Body = Body
        End Sub
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>
    Public Class getSetRegistroJsonResponseBody
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=0)>
        Public getSetRegistroJsonResult As String
    End Class

End Namespace
