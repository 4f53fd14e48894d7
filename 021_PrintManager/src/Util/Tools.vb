Namespace Util
    Public Class Tools
        ''' <summary>
        ''' Cuts the text into pieces of at most caracteresPorLinha characters, in order; empty or
        ''' Nothing text gives no piece.
        ''' </summary>
        Public Shared Function DividirString(texto As String, caracteresPorLinha As Integer) As List(Of String)
            Dim partes As New List(Of String)
            If String.IsNullOrEmpty(texto) Then Return partes
            Dim inicio As Integer = 0
            While inicio < texto.Length
                Dim tamanho = Math.Min(caracteresPorLinha, texto.Length - inicio)
                partes.Add(texto.Substring(inicio, tamanho))
                inicio += tamanho
            End While
            Return partes
        End Function
    End Class
End Namespace
