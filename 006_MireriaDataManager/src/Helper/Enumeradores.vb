Imports System.ComponentModel

Namespace Helper
    Public Class Enumeradores
        ''' <summary>
        ''' The member of T whose Description (or, without one, whose name) equals descricao;
        ''' the default member when none does.
        ''' </summary>
        Public Shared Function GetEnumByDescription(Of T)(descricao As String) As T
            For Each campo In GetType(T).GetFields(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
                Dim atributo = CType(Attribute.GetCustomAttribute(campo, GetType(DescriptionAttribute)), DescriptionAttribute)
                Dim nome = If(atributo Is Nothing, campo.Name, atributo.Description)
                If nome = descricao Then Return CType(campo.GetValue(Nothing), T)
            Next
            Return Nothing
        End Function
    End Class
End Namespace
