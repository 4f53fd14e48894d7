' Declares part of a partial controller class: a fixed message for a UF outside NFCe, a
' configuration field and an empty constructor.
Imports NFeManager.API.Models
Imports NFeManager.API.Utils
Imports System.Xml.Serialization
Imports CertManager
Imports System.Security.Cryptography.X509Certificates

Namespace Controllers
Partial Public Class WebServiceController

    Const MSG_NAO_PARTICIPANTE_NFCE As String = "A UF selecionada ainda não participa do Projeto NFCe."

    ''' <summary>
    ''' The empty constructor leaves this field as Nothing.
    ''' </summary>
    Private ObjConfig As NFeConfigModel

    Public Sub New()
    End Sub

End Class
End Namespace
