' Writes a text buffer to a file as UTF-8, one line per line-feed-separated piece, wrapping any
' piece over 57 characters into 57-character chunks joined by CRLF.
Option Compare Text

Namespace Fiscal.Util
    Public Class GravacaoBuffer

        Public Sub GravarBuffer(ByVal buffer As String, ByVal arquivoDestino As String)
            Try
                Dim linhas As String() = Split(buffer, ControlChars.Lf)
                ' False overwrites an existing file instead of appending.
                Using sw As New IO.StreamWriter(arquivoDestino, False, System.Text.Encoding.UTF8)
                    For Each linha In linhas
                        sw.WriteLine(AdicionarQuebra(linha))
                    Next
                    sw.Close()
                End Using
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Private Function AdicionarQuebra(ByVal texto As String) As String
            If texto.Length <= 57 Then Return texto
            Dim Buffer = String.Empty
            Dim Comando As Short = 57
            Dim newLine As Short = 57


            For current As Integer = 0 To texto.Length - 1 Step newLine
                ' The last, shorter chunk shrinks the length so Substring stays in range; 130
                ' characters give chunks of 57, 57 and 16, with CRLF after the first two.
                If texto.Substring(current).Length < newLine Then
                    Comando = CShort(texto.Substring(current).Length)
                End If
                Buffer += texto.Substring(current, Comando) & If(current + Comando < texto.Length, vbCrLf, String.Empty)
            Next

            Return Buffer
        End Function
    End Class
End Namespace
