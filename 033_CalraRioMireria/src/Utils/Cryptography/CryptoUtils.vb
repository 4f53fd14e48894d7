' Turns strings into AES-encrypted byte arrays and back, using one key and IV that live in memory
' for the whole process. Crypt and Decrypt map empty input to empty output. Otherwise they pass
' the shared key and IV to the private helpers. Each helper builds a fresh Aes instance and
' streams the text through a CryptoStream. The key is never stored, so bytes produced in one run
' cannot be decrypted in a later run.
Imports System.IO
Imports System.Security.Cryptography

Namespace Utils.Cryptography
    Public Class CryptoUtils
        ' One key and IV, made once for the process, so that Decrypt reads what Crypt wrote.
        Private Shared ReadOnly mAes As Aes = System.Security.Cryptography.Aes.Create()

        ''' <summary>
        ''' Nothing or an empty string gives an empty array instead of reaching the helper's guard,
        ''' and Decrypt maps that empty array back to an empty string.
        ''' </summary>
        Public Shared Function Crypt(ByVal original As String) As Byte()
            If String.IsNullOrEmpty(original) Then Return New Byte() {}
            Dim encrypted As Byte() = EncryptStringToBytes_Aes(original, mAes.Key, mAes.IV)
            Return encrypted
        End Function

        Public Shared Function Decrypt(ByVal encrypted As Byte()) As String
            ' Nothing or an empty array returns here, because the helper's guard would throw
            ' ArgumentNullException for it.
            If encrypted Is Nothing OrElse encrypted.Length = 0 Then Return String.Empty
            Dim roundtrip As String = DecryptStringFromBytes_Aes(encrypted, mAes.Key, mAes.IV)
            Return roundtrip
        End Function

        ''' <summary>
        ''' The StreamWriter writes the text as UTF-8, and Aes encrypts it with its defaults, CBC
        ''' with PKCS7 padding. Output is therefore always a multiple of 16 bytes: a 5-byte string
        ''' gives 16 bytes, and a 16-byte string gives 32.
        ''' </summary>
        Private Shared Function EncryptStringToBytes_Aes(ByVal plainText As String, ByVal Key As Byte(), ByVal IV As Byte()) As Byte()
            If plainText Is Nothing OrElse plainText.Length <= 0 Then Throw New ArgumentNullException("plainText")
            If Key Is Nothing OrElse Key.Length <= 0 Then Throw New ArgumentNullException("Key")
            If IV Is Nothing OrElse IV.Length <= 0 Then Throw New ArgumentNullException("IV")
            Dim encrypted As Byte()
            Using aesAlg As Aes = System.Security.Cryptography.Aes.Create()
                aesAlg.Key = Key
                aesAlg.IV = IV
                Dim encryptor As ICryptoTransform = aesAlg.CreateEncryptor(aesAlg.Key, aesAlg.IV)
                Using msEncrypt As New MemoryStream()
                    Using csEncrypt As New CryptoStream(msEncrypt, encryptor, CryptoStreamMode.Write)
                        Using swEncrypt As New StreamWriter(csEncrypt)
                            swEncrypt.Write(plainText)
                        End Using
                        ' This must be read only after the writer's Using ends, because disposing
                        ' the writer closes the CryptoStream, which writes the final padded block
                        ' into the memory stream.
                        encrypted = msEncrypt.ToArray()
                    End Using
                End Using
            End Using
            Return encrypted
        End Function

        Private Shared Function DecryptStringFromBytes_Aes(ByVal cipherText As Byte(), ByVal Key As Byte(), ByVal IV As Byte()) As String
            If cipherText Is Nothing OrElse cipherText.Length <= 0 Then Throw New ArgumentNullException("cipherText")
            If Key Is Nothing OrElse Key.Length <= 0 Then Throw New ArgumentNullException("Key")
            If IV Is Nothing OrElse IV.Length <= 0 Then Throw New ArgumentNullException("IV")
            Dim plaintext As String = Nothing
            Using aesAlg As Aes = System.Security.Cryptography.Aes.Create()
                aesAlg.Key = Key
                aesAlg.IV = IV
                Dim decryptor As ICryptoTransform = aesAlg.CreateDecryptor(aesAlg.Key, aesAlg.IV)
                Using msDecrypt As New MemoryStream(cipherText)
                    Using csDecrypt As New CryptoStream(msDecrypt, decryptor, CryptoStreamMode.Read)
                        Using srDecrypt As New StreamReader(csDecrypt)
                            ' A wrong key or IV, or altered bytes, normally fail the padding check
                            ' and throw CryptographicException here instead of returning text.
                            plaintext = srDecrypt.ReadToEnd()
                        End Using
                    End Using
                End Using
            End Using
            Return plaintext
        End Function

        Public Overrides Function ToString() As String
            Return MyBase.ToString()
        End Function

        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Return MyBase.Equals(obj)
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return MyBase.GetHashCode()
        End Function

    End Class
End Namespace
