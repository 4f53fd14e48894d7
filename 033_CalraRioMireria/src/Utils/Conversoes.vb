''' <summary>Conversions the TEF files and prints share.</summary>
Public NotInheritable Class Conversoes

    ''' <summary>The items as text, one line each (CR LF after every line), as the TEF request files and the printer take them.</summary>
    Public Shared Function ArrayListToString(lista As IEnumerable) As String
        Dim sb As New Text.StringBuilder
        For Each item In lista
            sb.Append(item).Append(vbCrLf)
        Next
        Return sb.ToString()
    End Function

End Class
