Namespace Modelo
    ''' <summary>
    ''' Advance payment made on a table (table mesaadiantamentos).
    ''' </summary>
    <Serializable>
    Public Class MesaAdiantamento
        Inherits ModeloBase

        Public Property PedidoID As Integer
        Public Property ClienteNome As String
        Public Property Descricao As String
        Public Property ValorPago As Decimal
    End Class
End Namespace
