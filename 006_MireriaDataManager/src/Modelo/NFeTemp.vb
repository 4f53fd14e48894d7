' Holds one temporary text line with ordering fields, and deep-copies itself by a binary
' serialization round trip.
Imports System.Runtime.Serialization.Formatters.Binary
Namespace Modelo
<Serializable>
Public Class NFeTemp : Inherits ModeloBase : Implements ICloneable

    <IgnorarPropriedade, IgnorarAoInserir>
    Public Overrides Property ID As Integer
        Get
            ' Reads always give 0, though the setter still passes the value to the base ID.
            Return 0
        End Get
        Set(value As Integer)
            MyBase.ID = value
        End Set
    End Property
    Public Property LINHA As String
    Public Property ORDEM_EXP As Integer
    Public Property ORD_REGISTRO As Integer
    Public Property ORDEM As Integer
    Public Property ORD_TIPO As String
#Region "Métodos"
    Public Function Clone() As Object Implements ICloneable.Clone
        Using ms As New System.IO.MemoryStream
            Dim clone_Formatter As New BinaryFormatter
            clone_Formatter.Serialize(ms, Me)
            ' Rewind so Deserialize reads the bytes just written from the start.
            ms.Position = 0
            Return DirectCast(clone_Formatter.Deserialize(ms), NFeTemp)
        End Using
    End Function

#End Region

End Class
End Namespace
