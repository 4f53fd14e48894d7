' Client-side data contracts and a SOAP proxy for a registration service. Callers pass plain
' values to getSetRegistro or getSetRegistroJson on wsRegistroSoapClient. Those values are packed
' into a request message's Body and sent through the channel that ClientBase holds, and the method
' returns the result field of the response body. getSetRegistroRequestBody fixes the element order
' of the registration request, and wsRegistroModSQL is a serializable table-name and SQL pair that
' notifies listeners when its setters store a different reference. The client follows the usual
' ClientBase lifecycle: construct it, call it, then close or abort it.
Namespace wsRegistro
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="wsRegistroModSQL", [Namespace]:="http://tempuri.org/")>  _
    Public Class wsRegistroModSQL
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Excluded from [Serializable] formatter output. Under DataContractSerializer,
        ''' ExtensionData keeps XML elements this contract doesn't declare, so they are written back
        ''' when the object is serialized again instead of being lost.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets a formatter read a stream that lacks this field; the field then stays
        ''' Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NomeTabelaField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SQLField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' EmitDefaultValue false drops the element when the value is Nothing. With no Order on
        ''' either member, NomeTabela is written before SQL, in alphabetical order.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property NomeTabela() As String
            Get
                Return Me.NomeTabelaField
            End Get
            Set
                ' ReferenceEquals compares instances, not text. Storing an equal string that is a
                ' different instance still raises PropertyChanged, while storing the same
                ' instance, or Nothing over Nothing, raises nothing.
                If (Object.ReferenceEquals(Me.NomeTabelaField, value) <> true) Then
                    Me.NomeTabelaField = value
                    Me.RaisePropertyChanged("NomeTabela")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property SQL() As String
            Get
                Return Me.SQLField
            End Get
            Set
                ' Same instance test as NomeTabela, so equal text held in a new string object
                ' still notifies.
                If (Object.ReferenceEquals(Me.SQLField, value) <> true) Then
                    Me.SQLField = value
                    Me.RaisePropertyChanged("SQL")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Fires PropertyChanged with this object as sender; when no handler is attached,
        ''' RaiseEvent does nothing.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Body of the registration request. Order 0 to 11 fixes the sequence of XML elements, so any
    ''' added or moved field needs its Order number kept in step with what the service expects.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class getSetRegistroRequestBody
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public CNPJ As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public Empresa As String
        
        ''' <summary>
        ''' Unlike the string fields, this Integer lacks EmitDefaultValue:=false, so CodigoApp is
        ''' always written and 0 is sent as an element. A string field set to Nothing is left out of
        ''' the body.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=2)>  _
        Public CodigoApp As Integer
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public App As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public Token As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=5)>  _
        Public IE As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=6)>  _
        Public Cidade As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=7)>  _
        Public UF As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=8)>  _
        Public Fone As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=9)>  _
        Public Email As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=10)>  _
        Public CodigoSuporte As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=11)>  _
        Public ModuloApp As String
        
        ''' <summary>
        ''' Leaves every string field Nothing and CodigoApp at 0, so a body built this way sends
        ''' only the CodigoApp element.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The parameters shadow the fields of the same name, so each assignment needs Me. to reach
        ''' the field rather than the argument.
        ''' </summary>
        Public Sub New(ByVal CNPJ As String, ByVal Empresa As String, ByVal CodigoApp As Integer, ByVal App As String, ByVal Token As String, ByVal IE As String, ByVal Cidade As String, ByVal UF As String, ByVal Fone As String, ByVal Email As String, ByVal CodigoSuporte As String, ByVal ModuloApp As String)
            MyBase.New
            Me.CNPJ = CNPJ
            Me.Empresa = Empresa
            Me.CodigoApp = CodigoApp
            Me.App = App
            Me.Token = Token
            Me.IE = IE
            Me.Cidade = Cidade
            Me.UF = UF
            Me.Fone = Fone
            Me.Email = Email
            Me.CodigoSuporte = CodigoSuporte
            Me.ModuloApp = ModuloApp
        End Sub
    End Class
    
    ''' <summary>
    ''' Proxy built on ClientBase, with Channel created from the binding and address chosen by the
    ''' constructor. Each convenience method builds a request object, forwards it through the
    ''' interface, and unwraps the response body.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class wsRegistroSoapClient
        Inherits System.ServiceModel.ClientBase(Of CalraRio.Mireria.wsRegistro.wsRegistroSoap)
        Implements CalraRio.Mireria.wsRegistro.wsRegistroSoap
        
        ''' <summary>
        ''' Takes the binding and address from the application's configured client endpoint for this
        ''' contract.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' endpointConfigurationName selects a named endpoint entry in configuration.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' remoteAddress replaces the configured address, while the binding still comes from the
        ''' named configuration entry.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration: the binding and address are given directly.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Interface member under a distinct name. It hands the whole message to the channel, so
        ''' communication failures and SOAP faults reach the caller as exceptions, with nothing
        ''' caught here.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function wsRegistro_wsRegistroSoap_getSetRegistroJson(ByVal request As CalraRio.Mireria.wsRegistro.getSetRegistroJsonRequest) As CalraRio.Mireria.wsRegistro.getSetRegistroJsonResponse Implements CalraRio.Mireria.wsRegistro.wsRegistroSoap.getSetRegistroJson
            Return MyBase.Channel.getSetRegistroJson(request)
        End Function
        
        ''' <summary>
        ''' Forwards parametrosJson as given, with no validation, and returns only the string result
        ''' from the response body.
        ''' </summary>
        Public Function getSetRegistroJson(ByVal parametrosJson As String) As String
            Dim inValue As CalraRio.Mireria.wsRegistro.getSetRegistroJsonRequest = New CalraRio.Mireria.wsRegistro.getSetRegistroJsonRequest
            inValue.Body = New CalraRio.Mireria.wsRegistro.getSetRegistroJsonRequestBody
            inValue.Body.parametrosJson = parametrosJson
            ' The cast to the interface is needed because the message-level member here has a
            ' different name; dispatch goes through wsRegistro_wsRegistroSoap_getSetRegistroJson
            ' to the channel.
            Dim retVal As CalraRio.Mireria.wsRegistro.getSetRegistroJsonResponse = CType(Me,CalraRio.Mireria.wsRegistro.wsRegistroSoap).getSetRegistroJson(inValue)
            Return retVal.Body.getSetRegistroJsonResult
        End Function
        
        ''' <summary>
        ''' Shares the name getSetRegistro with the overload below; the two differ only in their
        ''' parameter lists.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function getSetRegistro(ByVal request As CalraRio.Mireria.wsRegistro.getSetRegistroRequest) As CalraRio.Mireria.wsRegistro.getSetRegistroResponse Implements CalraRio.Mireria.wsRegistro.wsRegistroSoap.getSetRegistro
            Return MyBase.Channel.getSetRegistro(request)
        End Function
        
        ''' <summary>
        ''' Copies the twelve arguments one at a time onto a fresh getSetRegistroRequestBody and
        ''' returns only the body's wsRegistroModStatus, not the whole response.
        ''' </summary>
        Public Function getSetRegistro(ByVal CNPJ As String, ByVal Empresa As String, ByVal CodigoApp As Integer, ByVal App As String, ByVal Token As String, ByVal IE As String, ByVal Cidade As String, ByVal UF As String, ByVal Fone As String, ByVal Email As String, ByVal CodigoSuporte As String, ByVal ModuloApp As String) As CalraRio.Mireria.wsRegistro.wsRegistroModStatus
            Dim inValue As CalraRio.Mireria.wsRegistro.getSetRegistroRequest = New CalraRio.Mireria.wsRegistro.getSetRegistroRequest
            inValue.Body = New CalraRio.Mireria.wsRegistro.getSetRegistroRequestBody
            inValue.Body.CNPJ = CNPJ
            inValue.Body.Empresa = Empresa
            inValue.Body.CodigoApp = CodigoApp
            inValue.Body.App = App
            inValue.Body.Token = Token
            inValue.Body.IE = IE
            inValue.Body.Cidade = Cidade
            inValue.Body.UF = UF
            inValue.Body.Fone = Fone
            inValue.Body.Email = Email
            inValue.Body.CodigoSuporte = CodigoSuporte
            inValue.Body.ModuloApp = ModuloApp
            ' The interface cast selects the message overload that calls the channel, rather than
            ' recursing into this twelve-argument overload.
            Dim retVal As CalraRio.Mireria.wsRegistro.getSetRegistroResponse = CType(Me,CalraRio.Mireria.wsRegistro.wsRegistroSoap).getSetRegistro(inValue)
            Return retVal.Body.getSetRegistroResult
        End Function
    End Class
End Namespace
