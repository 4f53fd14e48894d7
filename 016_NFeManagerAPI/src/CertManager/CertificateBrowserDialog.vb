Imports System.Security.Cryptography.X509Certificates
Imports System.Windows.Forms

Namespace Global.CertManager
    ''' <summary>
    ''' Finds the A1 certificate that CertificadoController asks for: a PFX file opened with its password, or a
    ''' certificate of the current user's personal store found by subject name, and lets the user pick one.
    ''' </summary>
    Public Class CertificateBrowserDialog
        Public Enum CERTIFICATE_TYPE_FIND
            SUBJECTNAME = 0
            FILE_PFX = 1
        End Enum

        ''' <summary>
        ''' The certificate, or Nothing when none is found (or, with ValidOnly, none is in its validity period).
        ''' </summary>
        Public Function getCerticateByString(ByVal Value As String, ByVal FindType As CERTIFICATE_TYPE_FIND, Optional ByVal ValidOnly As Boolean = True, Optional ByVal Senha As String = "") As X509Certificate2
            If String.IsNullOrEmpty(Value) Then Return Nothing
            If FindType = CERTIFICATE_TYPE_FIND.FILE_PFX Then
                Dim cert As New X509Certificate2(Value, Senha, X509KeyStorageFlags.Exportable)
                If ValidOnly AndAlso (Date.Now < cert.NotBefore OrElse Date.Now > cert.NotAfter) Then Return Nothing
                Return cert
            End If
            For Each cert As X509Certificate2 In getCertificates(ValidOnly)
                If cert.Subject = Value OrElse cert.GetNameInfo(X509NameType.SimpleName, False) = Value Then Return cert
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Shows the certificates of the current user's store and returns the chosen one's subject name ("" when
        ''' cancelled).
        ''' </summary>
        Public Function getCertificateNameDialog(ByVal FindType As CERTIFICATE_TYPE_FIND, Optional ByVal ValidOnly As Boolean = True) As String
            Dim certs = getCertificates(ValidOnly)
            Using frm As New Form With {.Text = "Certificado Digital", .Width = 520, .Height = 320, .StartPosition = FormStartPosition.CenterScreen}
                Dim lst As New ListBox With {.Dock = DockStyle.Fill}
                For Each cert In certs
                    lst.Items.Add(cert.Subject)
                Next
                Dim btn As New Button With {.Text = "OK", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}
                frm.Controls.Add(lst)
                frm.Controls.Add(btn)
                frm.AcceptButton = btn
                If frm.ShowDialog() = DialogResult.OK AndAlso lst.SelectedIndex >= 0 Then Return CStr(lst.SelectedItem)
            End Using
            Return ""
        End Function

        Private Function getCertificates(ByVal ValidOnly As Boolean) As List(Of X509Certificate2)
            Dim store As New X509Store(StoreName.My, StoreLocation.CurrentUser)
            store.Open(OpenFlags.ReadOnly)
            Try
                Return store.Certificates.Cast(Of X509Certificate2)().Where(Function(c) Not ValidOnly OrElse (Date.Now >= c.NotBefore AndAlso Date.Now <= c.NotAfter)).ToList()
            Finally
                store.Close()
            End Try
        End Function
    End Class
End Namespace
