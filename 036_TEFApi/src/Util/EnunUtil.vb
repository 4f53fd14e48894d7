Imports System.ComponentModel

Namespace Util
    Public Class EnunUtil
        ''' <summary>The member's Description attribute (e.g. Bandeiras.REDESHOP gives "MAESTRO"), or its name when it has none.</summary>
        Public Shared Function GetEnumDescription(valor As [Enum]) As String
            Dim mCampo = valor.GetType().GetField(valor.ToString())
            If mCampo Is Nothing Then Return valor.ToString()
            Dim mDescricao = CType(Attribute.GetCustomAttribute(mCampo, GetType(DescriptionAttribute)), DescriptionAttribute)
            Return If(mDescricao Is Nothing, valor.ToString(), mDescricao.Description)
        End Function
    End Class
End Namespace
