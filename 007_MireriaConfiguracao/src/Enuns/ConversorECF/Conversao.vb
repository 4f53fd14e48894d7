' Lists the names of the fiscal Modelo enum and turns a chosen name back into its value.
Namespace Enuns.ConversorECF
Public Class Conversao


    Public Shared Sub TryParse(valor As String, ByRef resultado As Mireria.Configuracao.Fiscal.Modelos.Modelo)
        ' Enum.Parse is case-sensitive here and throws on an unknown or null name instead of
        ' returning a default.
        Dim tipoEnum As Object = [Enum].Parse(GetType(Mireria.Configuracao.Fiscal.Modelos.Modelo), valor)
        resultado = CInt(tipoEnum)
    End Sub


    Public Shared Function GetModelos() As String()
        Return [Enum].GetNames(GetType(Mireria.Configuracao.Fiscal.Modelos.Modelo))
    End Function
End Class
End Namespace
