' Client proxy for a registry-lookup operation sent over SOAP 1.2, taking an XML node and
' returning the reply node. It offers a blocking method built on Invoke and two Async overloads
' built on InvokeAsync; the Async overloads report back through consultaCadastroCompleted and
' consultaCadastroCompletedEventArgs. Unlike the other clients here, the operation uses the
' wrapped parameter style. The constructor reads the endpoint from application settings. The
' shadowed Url and UseDefaultCredentials properties coordinate through
' useDefaultCredentialsSetExplicitly, so automatically enabled default credentials do not follow
' the client to a non-local URL.
Option Strict On
Option Explicit On


Namespace wsNFe4_RS_cadconsultacadastro
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Web.Services.WebServiceBindingAttribute(Name:="CadConsultaCadastro4Soap12", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/CadConsultaCadastro4")>  _
    Public Class CadConsultaCadastro4
        Inherits Global.System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Async completion callback, created lazily on the first async call and reused afterwards.
        ''' </summary>
        Private consultaCadastroOperationCompleted As Global.System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Records whether default credentials came from the caller (true) or were turned on
        ''' automatically for a local endpoint (false).
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Set before anything is sent, so every request from this instance uses SOAP 1.2
            ' framing, which matches the binding named on the class.
            Me.SoapVersion = Global.System.Web.Services.Protocols.SoapProtocolVersion.Soap12
            Me.Url = My.MySettings.Default.NFeManager_API_wsNFe4_RS_cadconsultacadastro_CadConsultaCadastro4
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Must come after the assignment above, since the UseDefaultCredentials setter
                ' sets the flag to true.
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
                ' Clears default credentials only when moving from a local endpoint to a non-local
                ' one, and only if they were not set explicitly. A move from one localhost port to
                ' another keeps them.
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
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event consultaCadastroCompleted As consultaCadastroCompletedEventHandler
        
        ''' <summary>
        ''' With the wrapped style, the argument is placed inside a request wrapper element in the
        ''' given namespace, and the result is read from the nfeResultMsg response element.
        ''' </summary>
        <Global.System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.portalfiscal.inf.br/nfe/wsdl/CadConsultaCadastro4/consultaCadastro", RequestNamespace:="http://www.portalfiscal.inf.br/nfe/wsdl/CadConsultaCadastro4", ResponseElementName:="nfeResultMsg", ResponseNamespace:="http://www.portalfiscal.inf.br/nfe/wsdl/CadConsultaCadastro4", Use:=Global.System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=Global.System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function consultaCadastro(ByVal nfeDadosMsg As Global.System.Xml.XmlNode) As Global.System.Xml.XmlNode
            ' Blocks until the reply arrives. A SOAP fault or network error is thrown rather than
            ' returned.
            Dim results() As Object = Me.Invoke("consultaCadastro", New Object() {nfeDadosMsg})
            ' Index 0 holds the only reply value.
            Return CType(results(0),Global.System.Xml.XmlNode)
        End Function
        
        Public Overloads Sub consultaCadastroAsync(ByVal nfeDadosMsg As Global.System.Xml.XmlNode)
            Me.consultaCadastroAsync(nfeDadosMsg, Nothing)
        End Sub
        
        Public Overloads Sub consultaCadastroAsync(ByVal nfeDadosMsg As Global.System.Xml.XmlNode, ByVal userState As Object)
            ' The delegate is cached in the field so that repeated async calls do not allocate a
            ' new one.
            If (Me.consultaCadastroOperationCompleted Is Nothing) Then
                Me.consultaCadastroOperationCompleted = AddressOf Me.OnconsultaCadastroOperationCompleted
            End If
            ' Returns immediately. The cached callback later receives the outcome together with
            ' this userState.
            Me.InvokeAsync("consultaCadastro", New Object() {nfeDadosMsg}, Me.consultaCadastroOperationCompleted, userState)
        End Sub
        
        Private Sub OnconsultaCadastroOperationCompleted(ByVal arg As Object)
            ' The hidden event field is Nothing when no handler is attached; in that case nothing
            ' is raised.
            If (Not (Me.consultaCadastroCompletedEvent) Is Nothing) Then
                Dim invokeArgs As Global.System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,Global.System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler is called even on error or cancellation, so it must check Error
                ' before reading Result.
                RaiseEvent consultaCadastroCompleted(Me, New consultaCadastroCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Treats a URL as local only if its host equals localhost (compared without case) and its
        ''' port is 1024 or above. Nothing or the empty string returns false.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' Parsing throws for a string that is not an absolute URI.
            Dim wsUri As Global.System.Uri = New Global.System.Uri(url)
            ' For example, localhost on port 8443 gives true; localhost on https's default port
            ' 443 gives false.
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
    Public Class consultaCadastroCompletedEventArgs
        Inherits Global.System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As Global.System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Global.System.Xml.XmlNode
            Get
                ' Rethrows the stored error, or throws if the call was cancelled, before any node
                ' is returned.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Global.System.Xml.XmlNode)
            End Get
        End Property
    End Class
End Namespace
