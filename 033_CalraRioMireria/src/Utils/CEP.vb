Imports Mireria.Configuracao
Imports CalraRio.Mireria.wsCorreiosBuscaCEP

Namespace Utils
    ''' <summary>
    ''' The postal-code (CEP) lookup over the wsCorreios SOAP service, at the address of the setting
    ''' CorreiosCep_UrlWebService (as Ativacao.Registro reaches wsRegistro). The service answers a
    ''' ModeloCEP whose Status is 0 when it knows the CEP.
    ''' </summary>
    Public NotInheritable Class CEP

        ''' <summary>The address of a CEP with the NF-e field names (the service gives no complement).</summary>
        Public Class Endereco
            Public Property xLgr As String
            Public Property xCpl As String
            Public Property xBairro As String
            Public Property uf As String
            Public Property xMun As String
            Public Property cMun As String
        End Class

        ''' <summary>A client of the service at the setting's address (https goes over transport security).</summary>
        Public Shared Function CriarCliente() As wsCorreiosSoapClient
            Dim binding As New System.ServiceModel.BasicHttpBinding()
            If MireriaConfig.CorreiosCep_UrlWebService.StartsWith("https", StringComparison.OrdinalIgnoreCase) Then
                binding.Security.Mode = System.ServiceModel.BasicHttpSecurityMode.Transport
            End If
            Return New wsCorreiosSoapClient(binding, New System.ServiceModel.EndpointAddress(MireriaConfig.CorreiosCep_UrlWebService))
        End Function

        ''' <summary>
        ''' The address of the CEP (mask characters ignored); Nothing, after telling the user why, when
        ''' the CEP is incomplete, unknown to the service or the service can't be reached.
        ''' </summary>
        Public Shared Function BuscarCEP(cep As String) As Endereco
            Dim digitos = New String((If(cep, "")).Where(Function(c) Char.IsDigit(c)).ToArray())
            If digitos.Length <> 8 Then
                MsgUtils.MsgAviso("Informe o CEP com 8 dígitos.")
                Return Nothing
            End If
            Dim cliente As wsCorreiosSoapClient = Nothing
            Try
                cliente = CriarCliente()
                Dim modelo = cliente.getEnderecoByCEP(digitos)
                cliente.Close()
                If modelo Is Nothing OrElse modelo.Status <> 0 Then
                    MsgUtils.MsgAviso(If(modelo?.StatusDesc, "CEP não encontrado."))
                    Return Nothing
                End If
                Return New Endereco With {.xLgr = modelo.Logradouro, .xCpl = String.Empty, .xBairro = modelo.Bairro,
                                          .uf = If(modelo.UF, ""), .xMun = If(modelo.Cidade, ""), .cMun = modelo.cCidade}
            Catch ex As Exception
                cliente?.Abort()
                LogException.Main(ex, "", True)
                MsgUtils.MsgErro("Não foi possível consultar o CEP: " & ex.Message)
                Return Nothing
            End Try
        End Function

    End Class
End Namespace
