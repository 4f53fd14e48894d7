' Two serializable models, one holding a payment total for a sale date, shift, cashier and store,
' the other holding sync dates, each make a deep copy of themselves by writing their whole object
' graph to a memory stream with BinaryFormatter and reading it back.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Namespace Modelo

    ''' <summary>
    ''' BinaryFormatter needs this attribute on this class and on every type it holds or inherits,
    ''' or Serialize throws.
    ''' </summary>
    <Serializable>
    Public Class PagamentoAcumulado
        Inherits ModeloBase
        Implements ICloneable

        Public Property DataVenda As Date
        Public Property Turno As String
        Public Property UsuarioCaixaCod As Integer
        Public Property LojaOrigem As String
        Public Property Descricao As String
        Public Property TotalValorPago As Decimal

        ''' <summary>
        ''' The round trip yields a separate copy that shares no object references with the
        ''' original; callers must cast the returned Object.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Using objMemoria As New MemoryStream()
                Dim objFormatador As BinaryFormatter

                objFormatador = New BinaryFormatter()
                objFormatador.Serialize(objMemoria, Me)
                ' Serialize leaves the stream at its end, so without rewinding Deserialize would
                ' find no data.
                objMemoria.Position = 0
                Return DirectCast(objFormatador.Deserialize(objMemoria), PagamentoAcumulado)

            End Using
        End Function

    End Class

    <Serializable>
    Public Class PDVConfig
        Inherits ModeloBase
        Implements ICloneable

        Public Property DataSincronizacao_Mercadorias As Date
        Public Property DataSincronizacao_Clientes As Date

        Public Function Clone() As Object Implements ICloneable.Clone
            Using objMemoria As New MemoryStream()
                Dim objFormatador As BinaryFormatter

                objFormatador = New BinaryFormatter()
                objFormatador.Serialize(objMemoria, Me)
                ' Same rewind rule as the payment clone.
                objMemoria.Position = 0
                Return DirectCast(objFormatador.Deserialize(objMemoria), PDVConfig)

            End Using
        End Function

    End Class

End Namespace
