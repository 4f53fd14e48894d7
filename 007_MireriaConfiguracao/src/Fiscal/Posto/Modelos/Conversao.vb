' Turns a name into its Concentradores value by reflecting over the type's public fields and
' reading the matching one. If the name does not match exactly one field, it falls back to VWTECH.
Imports System.Reflection
Namespace Fiscal.Posto.Modelos
Public Class Conversao

    Public Shared Function TryParse(modelo As String) As Mireria.Configuracao.Fiscal.Posto.Modelos.Concentradores
        Try
            Dim Campos() As Reflection.FieldInfo = GetType(Mireria.Configuracao.Fiscal.Posto.Modelos.Concentradores).GetFields()
            ' The name comparison is case-sensitive, and Single throws when zero or several fields
            ' match, so "vwtech" ends in the catch.
            Dim item As FieldInfo = (From field As FieldInfo In Campos
                                     Where field.Name = modelo
                                     Select field).Single
            Return CType(item.GetValue(Nothing), Mireria.Configuracao.Fiscal.Posto.Modelos.Concentradores)
        Catch ex As Exception
            Return Concentradores.VWTECH
        End Try
    End Function

End Class
End Namespace
