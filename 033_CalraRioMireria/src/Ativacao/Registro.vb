Imports Mireria.Configuracao

Namespace Ativacao
''' <summary>
''' The licence registration of this installation, checked over the wsRegistro SOAP service
''' (address in MireriaConfig.Registro_UrlWebService). Verificar asks the service and keeps its
''' answer (Quit set when the service can't be reached); GetStatus hands that answer on
''' (AtivacaoBackgroundWorker blocks the program when its Quit is set).
''' </summary>
Public Class Registro

    Private Shared mStatus As wsRegistro.wsRegistroModStatus

    Public Shared Sub Verificar()
        Dim cliente As wsRegistro.wsRegistroSoapClient = Nothing
        mStatus = Nothing
        Try
            Dim binding As New System.ServiceModel.BasicHttpBinding()
            If MireriaConfig.Registro_UrlWebService.StartsWith("https", StringComparison.OrdinalIgnoreCase) Then
                binding.Security.Mode = System.ServiceModel.BasicHttpSecurityMode.Transport
            End If
            cliente = New wsRegistro.wsRegistroSoapClient(binding, New System.ServiceModel.EndpointAddress(MireriaConfig.Registro_UrlWebService))
            mStatus = cliente.getSetRegistro(MireriaConfig.NFCe_CNPJ, Util.Sessao.EmpresaLogada?.Nome, CInt(Val(My.Settings.Codigo_App)),
                                             My.Application.Info.ProductName, Nothing, Util.Sessao.EmpresaLogada?.IE,
                                             Util.Sessao.EmpresaLogada?.Cidade, MireriaConfig.NFCe_UF, Util.Sessao.EmpresaLogada?.Fone,
                                             Nothing, Nothing, Nothing)
            cliente.Close()
        Catch ex As Exception
            ' A licence that can't be verified is not granted: the check stays in force offline.
            cliente?.Abort()
            mStatus = New wsRegistro.wsRegistroModStatus With {.Quit = True, .xStatus = ex.Message}
        End Try
        If mStatus Is Nothing Then mStatus = New wsRegistro.wsRegistroModStatus With {.Quit = True}
    End Sub

    Public Shared Function GetStatus() As wsRegistro.wsRegistroModStatus
        Return mStatus
    End Function

End Class
End Namespace
