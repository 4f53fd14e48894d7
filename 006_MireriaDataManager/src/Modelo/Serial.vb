Namespace Modelo
    ''' <summary>
    ''' Serial number of a product (table A_CAIXA_MERCADORIAS_SERIAL).
    ''' </summary>
    <Serializable>
    Public Class Serial
        Inherits ModeloBase

        Public Property MercadoriaID As Integer
        Public Property Serial As String
        Public Property PrecoVenda As Decimal
    End Class
End Namespace
