Namespace wsReportarErros

    ' The message contracts of the wsUpdateSoap client (wsReportarErros.vb, wsUpdateSoap.vb):
    ' document/literal, namespace http://tempuri.org/, one wrapped body per operation.

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=False)>
    Public Class getUpdateRequest
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="getUpdate", [Namespace]:="http://tempuri.org/", Order:=0)>
        Public Body As getUpdateRequestBody

        Public Sub New()
        End Sub

        Public Sub New(ByVal Body As getUpdateRequestBody)
            Me.Body = Body
        End Sub
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>
    Public Class getUpdateRequestBody
        <System.Runtime.Serialization.DataMemberAttribute(Order:=0)>
        Public cProduto As Integer

        <System.Runtime.Serialization.DataMemberAttribute(Order:=1)>
        Public VersaoAtual As Integer

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=2)>
        Public CNPJ As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=False)>
    Public Class getUpdateResponse
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="getUpdateResponse", [Namespace]:="http://tempuri.org/", Order:=0)>
        Public Body As getUpdateResponseBody

        Public Sub New()
        End Sub

        Public Sub New(ByVal Body As getUpdateResponseBody)
            Me.Body = Body
        End Sub
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>
    Public Class getUpdateResponseBody
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=0)>
        Public getUpdateResult As ModUpdate
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=False)>
    Public Class setReportarErroRequest
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="setReportarErro", [Namespace]:="http://tempuri.org/", Order:=0)>
        Public Body As setReportarErroRequestBody

        Public Sub New()
        End Sub

        Public Sub New(ByVal Body As setReportarErroRequestBody)
            Me.Body = Body
        End Sub
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=False)>
    Public Class setReportarErroResponse
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="setReportarErroResponse", [Namespace]:="http://tempuri.org/", Order:=0)>
        Public Body As setReportarErroResponseBody

        Public Sub New()
        End Sub

        Public Sub New(ByVal Body As setReportarErroResponseBody)
            Me.Body = Body
        End Sub
    End Class

    ''' <summary>The operation answers nothing: an empty body.</summary>
    <System.Runtime.Serialization.DataContractAttribute()>
    Public Class setReportarErroResponseBody
    End Class

End Namespace
