' Holds a group record (grupo_id, grupo_adicional_id, Tipo, a limit and a display order) and
' deep-copies itself through a BinaryFormatter round trip over a MemoryStream.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Namespace Modelo
    <Serializable>
    Public Class GrupoAdicional
        Inherits ModeloBase
        Implements ICloneable

        Public Property grupo_id As String

        <Newtonsoft.Json.JsonProperty("grupo_adicional_id")>
        Public Property grupo_adicional_id As String

        Public Property Tipo As String

        ''' <summary>
        ''' QuantidadeLimite and OrdemExibicao read and write JSON as quantidade_limite and ordem,
        ''' so incoming data must use those keys rather than the property names.
        ''' </summary>
        <Newtonsoft.Json.JsonProperty("quantidade_limite")>
        Public Property QuantidadeLimite As Integer

        <Newtonsoft.Json.JsonProperty("ordem")>
        Public Property OrdemExibicao As Integer

        Public Function Clone() As Object Implements ICloneable.Clone
            Using stream As New MemoryStream()
                Dim formatter As New BinaryFormatter()
                formatter.Serialize(stream, Me)
                stream.Position = 0
                Return CType(formatter.Deserialize(stream), GrupoAdicional)
            End Using
        End Function
    End Class
End Namespace
