Imports NFeManager.API.Models

Namespace Controllers
Partial Public Class WebServiceController


    '____________________________________________________________________________________________
    ' PROPRIEDADES PADRAO

    '____________________________________________________________________________________
    ' ENUMS
    Enum SERVICO_WS_ENUM
        NFCe_NFeAutorizacao
        NFCe_NfeConsultaProtocolo
        NFCe_NfeInutilizacao
        NFCe_NFeRetAutorizacao
        NFCe_NfeStatusServico
        NFCe_RecepcaoEvento

        NFe_NFeAutorizacao
        NFe_NfeConsultaCadastro
        NFe_NfeConsultaProtocolo
        NFe_NfeInutilizacao
        NFe_NFeRetAutorizacao
        NFe_NfeStatusServico
        NFe_RecepcaoEvento

        NFeAN_RecepcaoEvento
        NFeAN_NFeDistribuicaoDFe
        NFeAN_NfeDownloadNF

        NFe4_NFeAutorizacao
        NFe4_NfeConsultaCadastro
        NFe4_NfeConsultaProtocolo
        NFe4_NfeInutilizacao
        NFe4_NFeRetAutorizacao
        NFe4_NfeStatusServico
        NFe4_RecepcaoEvento

        NFe4AN_RecepcaoEvento
        NFe4AN_NFeDistribuicaoDFe
        NFe4AN_NfeDownloadNF

        NFCe4_NFeAutorizacao
        NFCe4_NfeConsultaProtocolo
        NFCe4_NfeInutilizacao
        NFCe4_NFeRetAutorizacao
        NFCe4_NfeStatusServico
        NFCe4_RecepcaoEvento

        NFeContingencia_NFeAutorizacao
        NFe4Contingencia_NFeAutorizacao

        NFeContingencia_NFeRetAutorizacao
        NFe4Contingencia_NFeRetAutorizacao
    End Enum
    ''' <summary>
    ''' These values match System.Net.SecurityProtocolType. For example, SSl3OrTls is 48 Or 192 =
    ''' 240.
    ''' </summary>
    Enum WSSecurityProtocolType
        ''' <summary>
        ''' The system default. For the .NET Framework 4, the default is TLS 1.0.
        ''' Note: you can also use 0 in place of the DefaultApp value for this enumeration,
        ''' but we recommend the latter value, because it is self-documenting.
        ''' </summary>
        DefaultApp = 0
        ''' <summary>
        ''' Specifies the Secure Sockets Layer (SSL) 3.0 security protocol.
        ''' </summary>
        Ssl3 = 48
        ''' <summary>
        ''' Specifies the Transport Layer Security (TLS) 1.0 security protocol.
        ''' </summary>
        Tls = 192
        ''' <summary>
        ''' Specifies both Transport Layer Security (TLS) 1.0 and Secure Sockets Layer (SSL) 3.0 security protocols.
        ''' </summary>
        SSl3OrTls = Ssl3 Or Tls
        ''' <summary>
        ''' Specifies the Transport Layer Security (TLS) 1.1 security protocol.
        ''' </summary>
        Tls11 = 768
        ''' <summary>
        ''' Specifies the Transport Layer Security (TLS) 1.2 security protocol.
        ''' </summary>
        Tsl12 = 3072
    End Enum
    
    ''' <summary>
    ''' ObjWS and ObjCab are late-bound, so they must expose nfeCabecMsgValue, cUF, versaoDados,
    ''' SoapVersion, Url and ClientCertificates. A missing member fails only at run time.
    ''' </summary>
    Private Sub setCabecalhoWS(ByRef ObjWS As Object, ByRef ObjCab As Object, Url() As String, Optional ByVal SoapVersion As System.Web.Services.Protocols.SoapProtocolVersion = Web.Services.Protocols.SoapProtocolVersion.Default, Optional versaoDados As String = "3.10")
        Try


            ' The header is optional. With no ObjCab, no nfeCabecMsgValue is set.
            If Not (ObjCab Is Nothing) Then

                ObjCab.cUF = ObjConfig.cUF
                ObjCab.versaoDados = versaoDados

                ObjWS.nfeCabecMsgValue = ObjCab

            End If

            Dim oCertificado As New CertificadoController

            ' Default leaves the proxy's own SOAP version untouched instead of overwriting it.
            If SoapVersion <> Web.Services.Protocols.SoapProtocolVersion.Default Then
                ObjWS.SoapVersion = SoapVersion
            End If
            ' tpAmb picks the address by position, with "2" passed to nz as the fallback. For
            ' example, tpAmb "1" uses Url(0) and "2" uses Url(1). Url must hold at least tpAmb
            ' entries.
            ObjWS.Url = Url(Integer.Parse(Uteis.nz(ObjConfig.tpAmb, "2")) - 1)
            ' SefazUrlBase, when set, sends every service to that server, keeping the service's path.
            If My.MySettings.Default.SefazUrlBase <> "" Then ObjWS.Url = My.MySettings.Default.SefazUrlBase.TrimEnd("/"c) & New Uri(ObjWS.Url).PathAndQuery

            Dim ObjCertificado As System.Security.Cryptography.X509Certificates.X509Certificate2 = oCertificado.getCertificado(ObjConfig.Certificado, ObjConfig.CertificadoTipo, ObjConfig.CertificadoSenha, True)

            ' A Nothing certificate throws here too, so it ends in the same "not found" message as
            ' one without a private key.
            Try
                If ObjCertificado.HasPrivateKey = False Then Throw New Exception("Certificado Digital não encontrado")
            Catch ex As Exception
                Throw New Exception("Certificado Digital não encontrado")
            End Try

            ObjWS.ClientCertificates.Add(ObjCertificado)

        Catch ex As Exception
            Throw
        End Try
    End Sub

End Class
End Namespace
