' Turns one of three kinds of input into a certificate, or lets a user pick one by subject name.
' Both methods hand lookup and dialog work to a new CertificateBrowserDialog made on each call.
' getCertificado picks the path from CertificadoTipo: an instance comes back as it is, a PFX file
' name is loaded with the password, and anything else is looked up by subject name.
Imports System.Security.Cryptography.X509Certificates
Imports CertManager

Namespace Controllers
Public Class CertificadoController
    Public Enum CERTIFICADO_TYPE

        ''' <summary>
        ''' Nome do Certificado no repositório
        ''' </summary>
        SubjectName = 0


        ''' <summary>
        ''' Certificado Instanciado
        ''' </summary>
        X509Certificate2 = 1

        ''' <summary>
        ''' Nome do Arquivo do Certificado (PFX)
        ''' </summary>
        FilePFX = 2
    End Enum

    ''' <summary>
    ''' Retorna o Certificado a partir do Parametros
    ''' </summary>
    ''' <param name="Certificado">Nome (SubjectName), </param>
    Public Function getCertificado(Certificado As Object,
                                            CertificadoTipo As CERTIFICADO_TYPE,
                                            Optional CertificadoSenha As String = "",
                                            Optional ValidOnly As Boolean = True) As X509Certificate2

        Dim WinCert As New CertificateBrowserDialog


        Select Case CertificadoTipo

            Case CERTIFICADO_TYPE.X509Certificate2
                ' DirectCast throws if Certificado is not an X509Certificate2, and ValidOnly is
                ' not applied on this path.
                Return DirectCast(Certificado, X509Certificate2)

            Case CERTIFICADO_TYPE.FilePFX
                Return WinCert.getCerticateByString(CStr(Certificado), CertificateBrowserDialog.CERTIFICATE_TYPE_FIND.FILE_PFX, ValidOnly, CertificadoSenha)

            ' This branch covers SubjectName and any undefined enum value; the password is ignored
            ' and an empty string is passed instead.
            Case Else
                Return WinCert.getCerticateByString(CStr(Certificado), CertificateBrowserDialog.CERTIFICATE_TYPE_FIND.SUBJECTNAME, ValidOnly, "")
        End Select

    End Function

    Public Function CapturarCertificado() As String

        Dim WinCert As New CertificateBrowserDialog

        ' The returned subject name can be passed back to getCertificado with
        ' CERTIFICADO_TYPE.SubjectName.
        Return WinCert.getCertificateNameDialog(CertificateBrowserDialog.CERTIFICATE_TYPE_FIND.SUBJECTNAME, False)

    End Function
End Class
End Namespace
