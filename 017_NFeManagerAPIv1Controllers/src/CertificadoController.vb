Imports System.Security.Cryptography.X509Certificates

''' <summary>
''' Entrega o certificado digital do emitente que vai nos clientes SOAP.
''' </summary>
Public Class CertificadoController

    Public Enum CERTIFICADO_TYPE
        ''' <summary>
        ''' Certificado já carregado (cartão ou token A3): Certificado é o X509Certificate2.
        ''' </summary>
        A3 = 3
    End Enum

    Public Function getCertificado(Certificado As Object,
                                   CertificadoTipo As CERTIFICADO_TYPE,
                                   Optional CertificadoSenha As String = "",
                                   Optional ValidOnly As Boolean = True) As X509Certificate2
        Return DirectCast(Certificado, X509Certificate2)
    End Function

End Class
