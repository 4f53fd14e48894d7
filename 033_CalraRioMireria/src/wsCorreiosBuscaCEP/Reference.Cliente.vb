' Defines a city record exchanged with a postal-code SOAP service, and the client that calls that
' service. Each public convenience method on the client wraps its single string argument in a
' request message and body. It then calls the matching interface method on itself, which forwards
' the request to the channel held by ClientBase, and returns the result field taken from the
' response body. The getCidadesRet contract raises PropertyChanged only when a setter receives a
' different reference. Callers construct the client with one of its constructors before invoking
' any operation; ClientBase opens the channel on first use.
Option Strict On
Option Explicit On


Namespace wsCorreiosBuscaCEP
    
    ''' <summary>
    ''' Both Serializable and DataContract are applied, so the same type works with formatter-based
    ''' serialization through its private fields and with DataContractSerializer through its
    ''' DataMember properties.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="getCidadesRet", [Namespace]:="http://tempuri.org/")>  _
    Public Class getCidadesRet
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Unknown XML members read during DataContract deserialization are held here and written
        ''' back on reserialization; NonSerialized keeps this holder out of formatter-based
        ''' serialization.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets formatter-based deserialization accept a stream where this field is
        ''' absent, leaving it Nothing instead of failing; each of the nine string fields carries
        ''' the same mark.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private cCidadeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private xCidadeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CidadeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private cUFField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private xUFField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UFField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private cPaisField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private xPaisField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PaisField As String
        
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
        ''' With EmitDefaultValue false, a Nothing value is left out of the XML entirely rather than
        ''' written as a nil element; this property and xCidade have no Order, so they are written
        ''' before the ordered members, cCidade then xCidade alphabetically.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property cCidade() As String
            Get
                Return Me.cCidadeField
            End Get
            Set
                ' ReferenceEquals compares object identity, not text, so assigning a different
                ' String instance with equal content still stores it and raises PropertyChanged,
                ' while assigning the same instance again raises nothing.
                If (Object.ReferenceEquals(Me.cCidadeField, value) <> true) Then
                    Me.cCidadeField = value
                    Me.RaisePropertyChanged("cCidade")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property xCidade() As String
            Get
                Return Me.xCidadeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.xCidadeField, value) <> true) Then
                    Me.xCidadeField = value
                    Me.RaisePropertyChanged("xCidade")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Members are written by ascending Order after the unordered ones, giving cCidade,
        ''' xCidade, Cidade, cUF, xUF, UF, cPais, xPais, Pais; changing an Order value changes the
        ''' element sequence the service expects.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public Property Cidade() As String
            Get
                Return Me.CidadeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CidadeField, value) <> true) Then
                    Me.CidadeField = value
                    Me.RaisePropertyChanged("Cidade")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Property cUF() As String
            Get
                Return Me.cUFField
            End Get
            Set
                If (Object.ReferenceEquals(Me.cUFField, value) <> true) Then
                    Me.cUFField = value
                    Me.RaisePropertyChanged("cUF")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public Property xUF() As String
            Get
                Return Me.xUFField
            End Get
            Set
                If (Object.ReferenceEquals(Me.xUFField, value) <> true) Then
                    Me.xUFField = value
                    Me.RaisePropertyChanged("xUF")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=5)>  _
        Public Property UF() As String
            Get
                Return Me.UFField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UFField, value) <> true) Then
                    Me.UFField = value
                    Me.RaisePropertyChanged("UF")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=6)>  _
        Public Property cPais() As String
            Get
                Return Me.cPaisField
            End Get
            Set
                If (Object.ReferenceEquals(Me.cPaisField, value) <> true) Then
                    Me.cPaisField = value
                    Me.RaisePropertyChanged("cPais")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=7)>  _
        Public Property xPais() As String
            Get
                Return Me.xPaisField
            End Get
            Set
                If (Object.ReferenceEquals(Me.xPaisField, value) <> true) Then
                    Me.xPaisField = value
                    Me.RaisePropertyChanged("xPais")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=8)>  _
        Public Property Pais() As String
            Get
                Return Me.PaisField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PaisField, value) <> true) Then
                    Me.PaisField = value
                    Me.RaisePropertyChanged("Pais")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' VB RaiseEvent does nothing when no handler is attached, so setters can raise this event
        ''' without first checking for subscribers.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so a derived class can raise change notifications for its own members, using
        ''' the same property-name convention as the setters here.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Derives from ClientBase over the wsCorreiosSoap contract, which owns the channel, and also
    ''' implements that contract so each operation can be called with either a full request message
    ''' or a plain string.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class wsCorreiosSoapClient
        Inherits System.ServiceModel.ClientBase(Of CalraRio.Mireria.wsCorreiosBuscaCEP.wsCorreiosSoap)
        Implements CalraRio.Mireria.wsCorreiosBuscaCEP.wsCorreiosSoap
        
        ''' <summary>
        ''' Without arguments, ClientBase reads the endpoint for this contract from configuration;
        ''' the other overloads pick a named configured endpoint, override its address, or take a
        ''' binding and address directly without configuration.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Hidden from IntelliSense as Advanced; it is the explicit interface implementation that
        ''' takes the full request message and passes it unchanged to MyBase.Channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function wsCorreiosBuscaCEP_wsCorreiosSoap_getEnderecoByCEP(ByVal request As CalraRio.Mireria.wsCorreiosBuscaCEP.getEnderecoByCEPRequest) As CalraRio.Mireria.wsCorreiosBuscaCEP.getEnderecoByCEPResponse Implements CalraRio.Mireria.wsCorreiosBuscaCEP.wsCorreiosSoap.getEnderecoByCEP
            Return MyBase.Channel.getEnderecoByCEP(request)
        End Function
        
        ''' <summary>
        ''' Builds a request with a new body holding CEP, dispatches it through the interface, and
        ''' returns only getEnderecoByCEPResult from the response body, so the caller never handles
        ''' message wrappers; the response is expected to carry a body.
        ''' </summary>
        Public Function getEnderecoByCEP(ByVal CEP As String) As CalraRio.Mireria.wsCorreiosBuscaCEP.ModeloCEP
            Dim inValue As CalraRio.Mireria.wsCorreiosBuscaCEP.getEnderecoByCEPRequest = New CalraRio.Mireria.wsCorreiosBuscaCEP.getEnderecoByCEPRequest
            inValue.Body = New CalraRio.Mireria.wsCorreiosBuscaCEP.getEnderecoByCEPRequestBody
            inValue.Body.CEP = CEP
            ' Casting Me to the contract interface routes the call through the Advanced
            ' implementation method above rather than the channel directly, keeping one path to
            ' MyBase.Channel for both call styles.
            Dim retVal As CalraRio.Mireria.wsCorreiosBuscaCEP.getEnderecoByCEPResponse = CType(Me,CalraRio.Mireria.wsCorreiosBuscaCEP.wsCorreiosSoap).getEnderecoByCEP(inValue)
            Return retVal.Body.getEnderecoByCEPResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function wsCorreiosBuscaCEP_wsCorreiosSoap_getEnderecoByCEPJSON(ByVal request As CalraRio.Mireria.wsCorreiosBuscaCEP.getEnderecoByCEPJSONRequest) As CalraRio.Mireria.wsCorreiosBuscaCEP.getEnderecoByCEPJSONResponse Implements CalraRio.Mireria.wsCorreiosBuscaCEP.wsCorreiosSoap.getEnderecoByCEPJSON
            Return MyBase.Channel.getEnderecoByCEPJSON(request)
        End Function
        
        ''' <summary>
        ''' Same wrapping as getEnderecoByCEP, but the operation returns its result as a single
        ''' String instead of a ModeloCEP object.
        ''' </summary>
        Public Function getEnderecoByCEPJSON(ByVal CEP As String) As String
            Dim inValue As CalraRio.Mireria.wsCorreiosBuscaCEP.getEnderecoByCEPJSONRequest = New CalraRio.Mireria.wsCorreiosBuscaCEP.getEnderecoByCEPJSONRequest
            inValue.Body = New CalraRio.Mireria.wsCorreiosBuscaCEP.getEnderecoByCEPJSONRequestBody
            inValue.Body.CEP = CEP
            Dim retVal As CalraRio.Mireria.wsCorreiosBuscaCEP.getEnderecoByCEPJSONResponse = CType(Me,CalraRio.Mireria.wsCorreiosBuscaCEP.wsCorreiosSoap).getEnderecoByCEPJSON(inValue)
            Return retVal.Body.getEnderecoByCEPJSONResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function wsCorreiosBuscaCEP_wsCorreiosSoap_getCidadeByCodigo(ByVal request As CalraRio.Mireria.wsCorreiosBuscaCEP.getCidadeByCodigoRequest) As CalraRio.Mireria.wsCorreiosBuscaCEP.getCidadeByCodigoResponse Implements CalraRio.Mireria.wsCorreiosBuscaCEP.wsCorreiosSoap.getCidadeByCodigo
            Return MyBase.Channel.getCidadeByCodigo(request)
        End Function
        
        ''' <summary>
        ''' Sends the city code as cCidade in the request body and returns the ModeloCidade found in
        ''' the response body.
        ''' </summary>
        Public Function getCidadeByCodigo(ByVal cCidade As String) As CalraRio.Mireria.wsCorreiosBuscaCEP.ModeloCidade
            Dim inValue As CalraRio.Mireria.wsCorreiosBuscaCEP.getCidadeByCodigoRequest = New CalraRio.Mireria.wsCorreiosBuscaCEP.getCidadeByCodigoRequest
            inValue.Body = New CalraRio.Mireria.wsCorreiosBuscaCEP.getCidadeByCodigoRequestBody
            inValue.Body.cCidade = cCidade
            Dim retVal As CalraRio.Mireria.wsCorreiosBuscaCEP.getCidadeByCodigoResponse = CType(Me,CalraRio.Mireria.wsCorreiosBuscaCEP.wsCorreiosSoap).getCidadeByCodigo(inValue)
            Return retVal.Body.getCidadeByCodigoResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function wsCorreiosBuscaCEP_wsCorreiosSoap_getCidadesByUF(ByVal request As CalraRio.Mireria.wsCorreiosBuscaCEP.getCidadesByUFRequest) As CalraRio.Mireria.wsCorreiosBuscaCEP.getCidadesByUFResponse Implements CalraRio.Mireria.wsCorreiosBuscaCEP.wsCorreiosSoap.getCidadesByUF
            Return MyBase.Channel.getCidadesByUF(request)
        End Function
        
        ''' <summary>
        ''' Wraps UF in a request body and returns the ArrayOfGetCidadesRet collection from the
        ''' response body; the getCidadesRet type in this file describes the records it contains.
        ''' </summary>
        Public Function getCidadesByUF(ByVal UF As String) As CalraRio.Mireria.wsCorreiosBuscaCEP.ArrayOfGetCidadesRet
            Dim inValue As CalraRio.Mireria.wsCorreiosBuscaCEP.getCidadesByUFRequest = New CalraRio.Mireria.wsCorreiosBuscaCEP.getCidadesByUFRequest
            inValue.Body = New CalraRio.Mireria.wsCorreiosBuscaCEP.getCidadesByUFRequestBody
            inValue.Body.UF = UF
            Dim retVal As CalraRio.Mireria.wsCorreiosBuscaCEP.getCidadesByUFResponse = CType(Me,CalraRio.Mireria.wsCorreiosBuscaCEP.wsCorreiosSoap).getCidadesByUF(inValue)
            Return retVal.Body.getCidadesByUFResult
        End Function
    End Class
End Namespace
