' Sends one SMS by posting form fields with WebClient to a fixed gateway address, using the
' account name and credential from MireriaConfig. The reply is decoded as UTF-8, and success is
' decided only by whether it contains the text Mensagem Enviada. Every failure, including network
' errors and bad phone input, shows a warning box and returns False, so the method never throws.
Imports System.Net
Imports Mireria.Configuracao
Imports CalraRio.Mireria.Controles
Namespace Util
Public Class EnvioSMS
    Private Shared strEnderecoEnvio As String = "http://sms.example/envio/enviarencode/"

    Public Shared Function Enviar(DDD As String, Fone As String, Mensagem As String) As Boolean
        Try
            Dim strTamanho As String = Mensagem.Length
            Using Client As WebClient = New WebClient
                Client.Encoding = System.Text.Encoding.UTF8
                Dim parameters As Collections.Specialized.NameValueCollection = New Collections.Specialized.NameValueCollection
                parameters.Add("usuario", MireriaConfig.Modulos_SMSUsuario)
                parameters.Add("credencial", MireriaConfig.Modulos_SMSCredencial)
                ' Both parts must parse as integers. Example: DDD 5 and Fone 1234 give 0500001234,
                ' while numbers longer than eight digits are kept whole.
                parameters.Add("destino", String.Format("{0}{1:00000000}", CInt(DDD).ToString("00"), CInt(Fone)))
                parameters.Add("mensagem", Mensagem)
                Dim response As Byte() = Client.UploadValues(strEnderecoEnvio, "POST", parameters)
                Dim string_response As String = New Text.UTF8Encoding().GetString(response)
                ' InStr with text comparison ignores case. A reply containing Sem Creditos gets
                ' its own warning about running out of credits.
                If InStr(string_response, "Mensagem Enviada", CompareMethod.Text) > 0 Then
                    Return True
                Else
                    If InStr(string_response, "Sem Creditos", CompareMethod.Text) <> 0 Then
                        MessageBox.Show("Infelizmente seus créditos acabaram, favor entre em contato com o suporte da alrarel e solicite novos", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return False
                        'estourou os créditos
                    Else
                        MessageBox.Show("Não foi possível enviar o sms", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return False
                    End If
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show("Não foi possível enviar o sms: " & ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try
    End Function
End Class
End Namespace
