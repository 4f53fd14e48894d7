' Hashes a password with BCrypt and a freshly generated salt on each call, and checks a plain
' password against a stored hash.
Namespace Autenticacao
Public Class Util

    Public Shared Function EncryptPass(pass As String) As String
        Dim hash As String = BCrypt.Net.BCrypt.HashPassword(pass, BCrypt.Net.BCrypt.GenerateSalt())
        Return hash
    End Function

    Public Shared Function VerifyPass(pass As String, hash As String) As Boolean
        Return BCrypt.Net.BCrypt.Verify(pass, hash)
    End Function
End Class
End Namespace
