Imports Mireria.Configuracao

Namespace wsReportarErros
''' <summary>
''' Reports an error the program shows to the error-report service (wsUpdateSoap.setReportarErro,
''' address in MireriaConfig.ReportarErros_UrlWebService), the way Ativacao.Registro reaches
''' wsRegistro. A service that can't be reached only leaves a line in the log.
''' </summary>
Public Class ReportarErro

    Public Shared Sub Enviar(tela As String, metodo As String, erro As String)
        Dim cliente As wsUpdateSoapClient = Nothing
        Try
            Dim binding As New System.ServiceModel.BasicHttpBinding()
            If MireriaConfig.ReportarErros_UrlWebService.StartsWith("https", StringComparison.OrdinalIgnoreCase) Then
                binding.Security.Mode = System.ServiceModel.BasicHttpSecurityMode.Transport
            End If
            cliente = New wsUpdateSoapClient(binding, New System.ServiceModel.EndpointAddress(MireriaConfig.ReportarErros_UrlWebService))
            cliente.setReportarErro(0, 0, CInt(Val(My.Settings.Codigo_App)), My.Application.Info.ProductName, My.Application.Info.AssemblyName,
                                    MireriaConfig.NFCe_CNPJ, Util.Sessao.EmpresaLogada?.Nome, Util.Sessao.VendedorLogado?.Nome,
                                    metodo, tela, Nothing, Nothing, Nothing, erro)
            cliente.Close()
        Catch ex As Exception
            cliente?.Abort()
            LogException.Main(ex, "", True)
        End Try
    End Sub

End Class
End Namespace
