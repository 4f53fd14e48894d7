Imports System.Net
Imports Newtonsoft.Json.Linq

Namespace Utils
    ''' <summary>
    ''' The text of an error answer of the outside clients (QueroBonus, AlrarelPay): "404 - NotFound",
    ''' the service's message and each field's errors ("Campo: cpf Erros: Already exists"), which
    ''' the screens match and show.
    ''' </summary>
    Friend Module ApiErros

        Friend Function Texto(conteudo As Object, codigo As Integer) As String
            Dim partes As New List(Of String) From {$"{codigo} - {CType(codigo, HttpStatusCode)}"}
            Dim corpo As JObject = Nothing
            Try
                If conteudo IsNot Nothing Then corpo = TryCast(JToken.Parse(conteudo.ToString()), JObject)
            Catch ex As Newtonsoft.Json.JsonException
                partes.Add(conteudo.ToString())
            End Try
            If corpo IsNot Nothing Then
                If corpo("message") IsNot Nothing Then partes.Add(corpo("message").ToString())
                Dim erros = TryCast(corpo("errors"), JObject)
                If erros IsNot Nothing Then
                    For Each campo In erros.Properties()
                        partes.Add($"Campo: {campo.Name} Erros: {String.Join(", ", campo.Value.Values(Of String)())}")
                    Next
                End If
            End If
            Return String.Join(" | ", partes)
        End Function

    End Module
End Namespace
