' Builds a dictionary pairing each TipoAutenticacao member name with its integer value.
Namespace Enuns
Public NotInheritable Class TipoAutenticacaoDataSource

    Public Shared Function GetDataSource() As Dictionary(Of String, Integer)
        Dim values As New Dictionary(Of String, Integer)

        For Each value In System.Enum.GetValues(GetType(TipoAutenticacao))
            ' If two members shared one value, GetName would repeat a key and Add would throw.
            values.Add(System.Enum.GetName(GetType(TipoAutenticacao), value), value)
        Next

        Return values
    End Function

End Class
End Namespace
