Imports System.Runtime.CompilerServices

Namespace CustomExtensions
    Public Module StringExtension
        ''' <summary>
        ''' Only the digits 0-9 of the text; Nothing gives an empty string.
        ''' </summary>
        <Extension>
        Public Function GetApenasNumeros(texto As String) As String
            If texto Is Nothing Then Return String.Empty
            Return New String(texto.Where(Function(c) c >= "0"c AndAlso c <= "9"c).ToArray())
        End Function
    End Module
End Namespace
