Namespace Modelo
    ''' <summary>
    ''' Product deleted in the back office (table A_CAIXA_MERCADORIAS_DELETADAS): ID is the deletion record,
    ''' produto_id the product.
    ''' </summary>
    <Serializable>
    Public Class MercadoriaDeletada
        Inherits ModeloBase

        Public Property produto_id As Long
    End Class
End Namespace
