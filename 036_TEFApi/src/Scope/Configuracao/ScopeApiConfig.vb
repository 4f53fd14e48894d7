Namespace Scope.Configuracao
    ''' <summary>Store identity for the Scope server (scope.ini holds the server itself) and the pin pad's idle text.</summary>
    Public Class ScopeApiConfig
        Public Property CodigoEmpresa As String
        Public Property CodigoLoja As String
        Public Property CodigoTerminal As String
        Public Property MensagemInicialDisplay As String
        Public Property GerarLog As Boolean

        Public Sub New(CodigoEmpresa As String, CodigoLoja As String, CodigoTerminal As String, MensagemInicialDisplay As String, Optional GerarLog As Boolean = False)
            Me.CodigoEmpresa = CodigoEmpresa
            Me.CodigoLoja = CodigoLoja
            Me.CodigoTerminal = CodigoTerminal
            Me.MensagemInicialDisplay = MensagemInicialDisplay
            Me.GerarLog = GerarLog
        End Sub
    End Class
End Namespace
