' Completion delegates of the four RS 4.00 clients (and the event data class that NfeInutilizacao4.vb lacks),
' as the web-reference generator writes them beside each client.
Namespace wsNFe4_RS_NFeAutorizacao
    Public Delegate Sub nfeAutorizacaoLoteCompletedEventHandler(ByVal sender As Object, ByVal e As nfeAutorizacaoLoteCompletedEventArgs)
    Public Delegate Sub nfeAutorizacaoLoteZipCompletedEventHandler(ByVal sender As Object, ByVal e As nfeAutorizacaoLoteZipCompletedEventArgs)
End Namespace

Namespace wsNFe4_RS_NfeConsulta
    Public Delegate Sub nfeConsultaNFCompletedEventHandler(ByVal sender As Object, ByVal e As nfeConsultaNFCompletedEventArgs)
End Namespace

Namespace wsNFe4_RS_cadconsultacadastro
    Public Delegate Sub consultaCadastroCompletedEventHandler(ByVal sender As Object, ByVal e As consultaCadastroCompletedEventArgs)
End Namespace

Namespace wsNFe4_RS_nfeinutilizacao
    Public Delegate Sub nfeInutilizacaoNFCompletedEventHandler(ByVal sender As Object, ByVal e As nfeInutilizacaoNFCompletedEventArgs)

    Public Class nfeInutilizacaoNFCompletedEventArgs
        Inherits Global.System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As Global.System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Global.System.Xml.XmlNode
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Global.System.Xml.XmlNode)
            End Get
        End Property
    End Class
End Namespace
