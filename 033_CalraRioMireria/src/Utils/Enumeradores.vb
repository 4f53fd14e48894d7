Imports System.ComponentModel

Namespace Enumeradores
    ''' <summary>An enum member's Description text and the member named by a text.</summary>
    Public NotInheritable Class Util

        ''' <summary>The member's Description attribute, or its name when it has none.</summary>
        Public Shared Function GetEnumDescription(valor As [Enum]) As String
            Dim campo = valor.GetType().GetField(valor.ToString())
            Dim atributo = If(campo Is Nothing, Nothing, CType(Attribute.GetCustomAttribute(campo, GetType(DescriptionAttribute)), DescriptionAttribute))
            Return If(atributo Is Nothing, valor.ToString(), atributo.Description)
        End Function

        ''' <summary>The member of T named by the text (case ignored).</summary>
        Public Shared Function GetEnumByString(Of T)(texto As String) As T
            Return CType([Enum].Parse(GetType(T), texto, True), T)
        End Function

    End Class
End Namespace
