Namespace Modelo
    ''' <summary>
    ''' Promotion of a product (read by Mercadoria).
    ''' </summary>
    <Serializable>
    Public Class MercadoriaPromocao
        Inherits ModeloBase

        Public Property MercadoriaID As Integer
        Public Property Preco As Decimal
        Public Property TipoPromocao As String
        Public Property Ativa As Boolean
    End Class
End Namespace
