''' <summary>
''' Maps a text setting to the DEBUG or RELEASE environment: null or empty gives RELEASE, "debug" or
''' "release" match in any letter case, and any other text leaves resultado as the caller passed it.
''' </summary>
Public Class AutoUpdateAmbiente

    Public Enum Tipo
        DEBUG
        RELEASE
    End Enum

    Public Shared Sub TryParse(valor As String, ByRef resultado As AutoUpdateAmbiente.Tipo)
        If String.IsNullOrEmpty(valor) Then
            resultado = Tipo.RELEASE
        Else
            If valor.Equals("debug", StringComparison.OrdinalIgnoreCase) Then
                resultado = Tipo.DEBUG
            ElseIf valor.Equals("release", StringComparison.OrdinalIgnoreCase) Then
                resultado = Tipo.RELEASE
            End If
        End If
    End Sub

End Class
