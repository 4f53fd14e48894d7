' Associates mercadoria_id with setor_impressao_id, tagged with loja_origem, as plain get/set
' properties, and clones itself by serializing to a MemoryStream with BinaryFormatter and reading
' the result back.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Namespace Modelo

    <Serializable>
    Public Class MercadoriaSetorImpressao
        Inherits ModeloBase
        Implements ICloneable

        Private _loja_origem As String
        Private _mercadoria_id As Integer
        Private _setor_impressao_id As Integer

        Public Property loja_origem() As String
            Get
                Return _loja_origem
            End Get
            Set(ByVal value As String)
                _loja_origem = value
            End Set
        End Property

        Public Property mercadoria_id() As Integer
            Get
                Return _mercadoria_id
            End Get
            Set(ByVal value As Integer)
                _mercadoria_id = value
            End Set
        End Property

        Public Property setor_impressao_id() As Integer
            Get
                Return _setor_impressao_id
            End Get
            Set(ByVal value As Integer)
                _setor_impressao_id = value
            End Set
        End Property

        Public Function Clone() As Object Implements ICloneable.Clone
            Using stream As New MemoryStream()
                Dim formatter As New BinaryFormatter()
                formatter.Serialize(stream, Me)

                ' Rewinding is required, because Serialize leaves the stream positioned at its
                ' end, and Deserialize from there would find no data and throw.
                stream.Position = 0
                Return CType(formatter.Deserialize(stream), MercadoriaSetorImpressao)
            End Using
        End Function

    End Class

End Namespace
