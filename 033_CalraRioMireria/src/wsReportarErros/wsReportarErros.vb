' Defines the error-report message body and a SOAP client that sends error reports and update
' queries through a service contract. Each flattened convenience method copies its arguments into
' a request wrapper's Body. It then casts the client to the contract interface, which routes to
' the message-based overload, and that overload forwards to the ClientBase channel. getUpdate
' hands back the result inside the response body, while setReportarErro gives the caller nothing,
' so only a thrown exception signals a failed report.
Imports System.Runtime.Serialization

Namespace wsReportarErros

    ''' <remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>
    <System.Diagnostics.DebuggerStepThroughAttribute()>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>
    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>
    Public Class setReportarErroRequestBody

        ''' <remarks/>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=0)>
        Public ID_Update As Integer

        ''' <remarks/>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=1)>
        Public ID_Operacao As Integer

        ''' <remarks/>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=2)>
        Public cProduto As Integer

        ''' <remarks/>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=3)>
        Public xProduto As String

        ''' <remarks/>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=4)>
        Public ModuloApp As String

        ''' <remarks/>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=5)>
        Public CNPJ As String

        ''' <remarks/>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=6)>
        Public Empresa As String

        ''' <remarks/>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=7)>
        Public xUsuario As String

        ''' <remarks/>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=8)>
        Public Metodo As String

        ''' <remarks/>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=9)>
        Public Tela As String

        ''' <remarks/>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=10)>
        Public xModulo As String

        ''' <remarks/>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=11)>
        Public xOperacao As String

        ''' <remarks/>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=12)>
        Public cErro As String

        ''' <remarks/>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=13)>
        Public xErro As String

        ''' <summary>
        ''' Leaves every field at its default: the three integers are 0 and the strings are Nothing.
        ''' Strings marked EmitDefaultValue False are then left out of the serialized body, whereas
        ''' the integers are always written.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Copies each argument into the field of the same name; Me is required because every
        ''' parameter shadows its field. The DataMember Order values 0 to 13 fix the element
        ''' sequence on the wire no matter how fields are assigned.
        ''' </summary>
        Public Sub New(ByVal ID_Update As Integer, ByVal ID_Operacao As Integer, ByVal cProduto As Integer, ByVal xProduto As String, ByVal ModuloApp As String, ByVal CNPJ As String, ByVal Empresa As String, ByVal xUsuario As String, ByVal Metodo As String, ByVal Tela As String, ByVal xModulo As String, ByVal xOperacao As String, ByVal cErro As String, ByVal xErro As String)
            MyBase.New()
            Me.ID_Update = ID_Update
            Me.ID_Operacao = ID_Operacao
            Me.cProduto = cProduto
            Me.xProduto = xProduto
            Me.ModuloApp = ModuloApp
            Me.CNPJ = CNPJ
            Me.Empresa = Empresa
            Me.xUsuario = xUsuario
            Me.Metodo = Metodo
            Me.Tela = Tela
            Me.xModulo = xModulo
            Me.xOperacao = xOperacao
            Me.cErro = cErro
            Me.xErro = xErro
        End Sub

    End Class

#Disable Warning BC42331 ' Conversão de Método de Função para Sub inferida.
    ''' <summary>
    ''' Wraps a ClientBase channel for the contract; the constructor chosen decides where the
    ''' endpoint and binding come from.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute()>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>
    Public Class wsUpdateSoapClient
        Inherits System.ServiceModel.ClientBase(Of CalraRio.Mireria.wsReportarErros.wsUpdateSoap)
        Implements CalraRio.Mireria.wsReportarErros.wsUpdateSoap

        ''' <summary>
        ''' Relies on the application configuration to supply the endpoint for the contract.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub

        ''' <summary>
        ''' Takes binding and behaviour from the named configuration entry, but the given address
        ''' replaces the configured one.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        ''' <summary>
        ''' Needs no configuration entry, since binding and address are both supplied by the caller.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub

        ''' <summary>
        ''' Message-level form of the operation; the convenience overload reaches it through the
        ''' interface cast.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function getUpdate(ByVal request As CalraRio.Mireria.wsReportarErros.getUpdateRequest) As CalraRio.Mireria.wsReportarErros.getUpdateResponse Implements CalraRio.Mireria.wsReportarErros.wsUpdateSoap.getUpdate
            ' Any communication or fault exception raised by the channel propagates unchanged to
            ' the caller.
            Return MyBase.Channel.getUpdate(request)
        End Function

        ''' <summary>
        ''' For example, cProduto 5, VersaoAtual 12 and a CNPJ string become the three fields of a
        ''' new getUpdateRequestBody before the call is made.
        ''' </summary>
        Public Function getUpdate(ByVal cProduto As Integer, ByVal VersaoAtual As Integer, ByVal CNPJ As String) As CalraRio.Mireria.wsReportarErros.ModUpdate
            Dim inValue As CalraRio.Mireria.wsReportarErros.getUpdateRequest = New CalraRio.Mireria.wsReportarErros.getUpdateRequest()
            inValue.Body = New CalraRio.Mireria.wsReportarErros.getUpdateRequestBody()
            inValue.Body.cProduto = cProduto
            inValue.Body.VersaoAtual = VersaoAtual
            inValue.Body.CNPJ = CNPJ
            ' The cast makes the call resolve to the interface member, which is the request-typed
            ' overload, instead of this three-argument method.
            Dim retVal As CalraRio.Mireria.wsReportarErros.getUpdateResponse = CType(Me, CalraRio.Mireria.wsReportarErros.wsUpdateSoap).getUpdate(inValue)
            ' Assumes the response carries a Body, because the result is read from it without a
            ' check.
            Return retVal.Body.getUpdateResult
        End Function

        ''' <summary>
        ''' Message-level error-report operation, reached from the flattened overload through the
        ''' interface cast.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function setReportarErro(ByVal request As CalraRio.Mireria.wsReportarErros.setReportarErroRequest) As CalraRio.Mireria.wsReportarErros.setReportarErroResponse Implements CalraRio.Mireria.wsReportarErros.wsUpdateSoap.setReportarErro
            Return MyBase.Channel.setReportarErro(request)
        End Function

        ''' <summary>
        ''' Sends one error report made of fourteen values, in the same order as the data contract.
        ''' </summary>
        Public Sub setReportarErro(ByVal ID_Update As Integer, ByVal ID_Operacao As Integer, ByVal cProduto As Integer, ByVal xProduto As String, ByVal ModuloApp As String, ByVal CNPJ As String, ByVal Empresa As String, ByVal xUsuario As String, ByVal Metodo As String, ByVal Tela As String, ByVal xModulo As String, ByVal xOperacao As String, ByVal cErro As String, ByVal xErro As String)
            ' A fresh request and body are built on every call, so no state carries over between
            ' reports.
            Dim inValue As CalraRio.Mireria.wsReportarErros.setReportarErroRequest = New CalraRio.Mireria.wsReportarErros.setReportarErroRequest()
            inValue.Body = New CalraRio.Mireria.wsReportarErros.setReportarErroRequestBody()
            inValue.Body.ID_Update = ID_Update
            inValue.Body.ID_Operacao = ID_Operacao
            inValue.Body.cProduto = cProduto
            inValue.Body.xProduto = xProduto
            inValue.Body.ModuloApp = ModuloApp
            inValue.Body.CNPJ = CNPJ
            inValue.Body.Empresa = Empresa
            inValue.Body.xUsuario = xUsuario
            inValue.Body.Metodo = Metodo
            inValue.Body.Tela = Tela
            inValue.Body.xModulo = xModulo
            inValue.Body.xOperacao = xOperacao
            inValue.Body.cErro = cErro
            inValue.Body.xErro = xErro
            ' The reply goes into a local and is not passed back, so a caller learns of a failure
            ' only through an exception from the channel.
            Dim retVal As CalraRio.Mireria.wsReportarErros.setReportarErroResponse = CType(Me, CalraRio.Mireria.wsReportarErros.wsUpdateSoap).setReportarErro(inValue)
        End Sub

    End Class
#Enable Warning BC42331 ' Conversão de Método de Função para Sub inferida.
End Namespace
