Namespace Modelo
    ''' <summary>
    ''' Price a customer pays for a product (table A_CAIXA_CLIENTE_PRECO).
    ''' </summary>
    <Serializable>
    Public Class ClientePreco
        Inherits ModeloBase

        Public Property CodigoCliente As Integer
        Public Property CodigoMercadoria As Integer
        Public Property Preco As Decimal
    End Class
End Namespace
