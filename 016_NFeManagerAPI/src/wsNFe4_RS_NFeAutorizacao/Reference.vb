' Client proxy for a SOAP service with two batch-submission operations: one sends an XML node and
' the other sends a string, and both return the reply as an XML node. Each operation has a
' blocking method that calls Invoke and a pair of Async methods that call InvokeAsync. When an
' Async call finishes, the class raises a completed event whose typed args expose the reply
' through Result. The constructor loads the endpoint from application settings. The shadowed Url
' and UseDefaultCredentials properties share the useDefaultCredentialsSetExplicitly flag, so
' default credentials that were turned on for a localhost endpoint are dropped when the URL later
' moves elsewhere.
Option Strict On
Option Explicit On


Namespace wsNFe4_RS_NFeAutorizacao
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Web.Services.WebServiceBindingAttribute(Name:="NfeAutorizacao4Soap", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeAutorizacao4")>  _
    Public Class NfeAutorizacao4
        Inherits Global.System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for the async XML batch call. It is created on first use and then
        ''' reused by every later call on this instance.
        ''' </summary>
        Private nfeAutorizacaoLoteOperationCompleted As Global.System.Threading.SendOrPostCallback
        
        Private nfeAutorizacaoLoteZipOperationCompleted As Global.System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the caller has assigned UseDefaultCredentials through this class, or when the
        ''' start-up endpoint was not local. While it is false, the Url setter may clear default
        ''' credentials on its own.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' This assignment runs the shadowed Url setter. On a fresh instance the base URL is
            ' still Nothing, so the local check returns false and no credential change happens
            ' here.
            Me.Url = My.MySettings.Default.NFeManager_API_wsNFe4_RS_NFeAutorizacao_NfeAutorizacao4
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' This must come after the assignment above, because the UseDefaultCredentials
                ' setter sets the flag to true. Resetting it records that the credentials were
                ' turned on automatically, not by the caller.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Default credentials are cleared only when all three conditions hold: the current
                ' endpoint is local, the credentials were turned on automatically, and the new
                ' endpoint is not local. For example, moving from localhost on port 8080 to
                ' another host turns them off, while a value the caller set explicitly is left
                ' alone.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any explicit assignment, whether true or false, stops the Url setter from
                ' overriding it later.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event nfeAutorizacaoLoteCompleted As nfeAutorizacaoLoteCompletedEventHandler
        
        Public Event nfeAutorizacaoLoteZipCompleted As nfeAutorizacaoLoteZipCompletedEventHandler
        
        <Global.System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.portalfiscal.inf.br/nfe/wsdl/NFeAutorizacao4/nfeAutorizacaoLote", Use:=Global.System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=Global.System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function nfeAutorizacaoLote(<Global.System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeAutorizacao4")> ByVal nfeDadosMsg As Global.System.Xml.XmlNode) As <Global.System.Xml.Serialization.XmlElementAttribute("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeAutorizacao4", IsNullable:=true)> Global.System.Xml.XmlNode
            ' Invoke serializes the node as the bare request body, sends it synchronously and
            ' returns the deserialized reply parts. A SOAP fault or transport error is thrown as
            ' an exception instead of being returned.
            Dim results() As Object = Me.Invoke("nfeAutorizacaoLote", New Object() {nfeDadosMsg})
            ' The single reply element sits at index 0. Because it is declared nullable, a nil
            ' reply element comes back as Nothing.
            Return CType(results(0),Global.System.Xml.XmlNode)
        End Function
        
        Public Overloads Sub nfeAutorizacaoLoteAsync(ByVal nfeDadosMsg As Global.System.Xml.XmlNode)
            ' Passes Nothing as userState, so the completed event reports Nothing as its
            ' UserState.
            Me.nfeAutorizacaoLoteAsync(nfeDadosMsg, Nothing)
        End Sub
        
        Public Overloads Sub nfeAutorizacaoLoteAsync(ByVal nfeDadosMsg As Global.System.Xml.XmlNode, ByVal userState As Object)
            If (Me.nfeAutorizacaoLoteOperationCompleted Is Nothing) Then
                Me.nfeAutorizacaoLoteOperationCompleted = AddressOf Me.OnnfeAutorizacaoLoteOperationCompleted
            End If
            ' Returns at once. When the request finishes, the base class calls the cached callback
            ' with an InvokeCompletedEventArgs that holds the results, the error, the cancel flag
            ' and the userState given here.
            Me.InvokeAsync("nfeAutorizacaoLote", New Object() {nfeDadosMsg}, Me.nfeAutorizacaoLoteOperationCompleted, userState)
        End Sub
        
        Private Sub OnnfeAutorizacaoLoteOperationCompleted(ByVal arg As Object)
            ' nfeAutorizacaoLoteCompletedEvent is the hidden field behind the event. When no
            ' handler is attached, the finished call's outcome is discarded.
            If (Not (Me.nfeAutorizacaoLoteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As Global.System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,Global.System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are passed straight through, so a failed call still raises
                ' the event. The handler must check Error before reading Result.
                RaiseEvent nfeAutorizacaoLoteCompleted(Me, New nfeAutorizacaoLoteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <Global.System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.portalfiscal.inf.br/nfe/wsdl/NFeAutorizacao4/nfeAutorizacaoLoteZip", Use:=Global.System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=Global.System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function nfeAutorizacaoLoteZip(<Global.System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeAutorizacao4")> ByVal nfeDadosMsgZip As String) As <Global.System.Xml.Serialization.XmlElementAttribute("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeAutorizacao4", IsNullable:=true)> Global.System.Xml.XmlNode
            Dim results() As Object = Me.Invoke("nfeAutorizacaoLoteZip", New Object() {nfeDadosMsgZip})
            Return CType(results(0),Global.System.Xml.XmlNode)
        End Function
        
        Public Overloads Sub nfeAutorizacaoLoteZipAsync(ByVal nfeDadosMsgZip As String)
            Me.nfeAutorizacaoLoteZipAsync(nfeDadosMsgZip, Nothing)
        End Sub
        
        Public Overloads Sub nfeAutorizacaoLoteZipAsync(ByVal nfeDadosMsgZip As String, ByVal userState As Object)
            If (Me.nfeAutorizacaoLoteZipOperationCompleted Is Nothing) Then
                Me.nfeAutorizacaoLoteZipOperationCompleted = AddressOf Me.OnnfeAutorizacaoLoteZipOperationCompleted
            End If
            ' Follows the same flow as the XML batch call, but the payload travels as a string
            ' element.
            Me.InvokeAsync("nfeAutorizacaoLoteZip", New Object() {nfeDadosMsgZip}, Me.nfeAutorizacaoLoteZipOperationCompleted, userState)
        End Sub
        
        Private Sub OnnfeAutorizacaoLoteZipOperationCompleted(ByVal arg As Object)
            If (Not (Me.nfeAutorizacaoLoteZipCompletedEvent) Is Nothing) Then
                Dim invokeArgs As Global.System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,Global.System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent nfeAutorizacaoLoteZipCompleted(Me, New nfeAutorizacaoLoteZipCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' userState selects which pending asynchronous call the base class cancels.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides locality purely from the URL. It returns true only when the host is localhost
        ''' (compared without case) and the port is 1024 or above.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A value that is not an absolute URI makes the Uri constructor throw, so a malformed
            ' URL fails here instead of returning false.
            Dim wsUri As Global.System.Uri = New Global.System.Uri(url)
            ' For example, localhost on port 8080 gives true. Localhost with no port uses the http
            ' default of 80 and gives false. Any other host gives false whatever its port.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", Global.System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class nfeAutorizacaoLoteCompletedEventArgs
        Inherits Global.System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw reply parts from the asynchronous call; index 0 holds the response node.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As Global.System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Global.System.Xml.XmlNode
            Get
                ' Throws if the call failed or was cancelled, so handlers should check Error and
                ' Cancelled before reading Result.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Global.System.Xml.XmlNode)
            End Get
        End Property
    End Class
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class nfeAutorizacaoLoteZipCompletedEventArgs
        Inherits Global.System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As Global.System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Global.System.Xml.XmlNode
            Get
                ' Same guard as the other result class: reading Result after a failed or cancelled
                ' call throws instead of returning a node.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Global.System.Xml.XmlNode)
            End Get
        End Property
    End Class
End Namespace
