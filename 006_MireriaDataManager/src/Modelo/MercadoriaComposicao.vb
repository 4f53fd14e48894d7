Namespace Modelo
    ''' <summary>
    ''' Raw material a product is made of (table A_CAIXA_MERCADORIAS_COMPOSICAO): MercadoriaComposicaoID of
    ''' the material, Quantidade used per unit of MercadoriaID.
    ''' </summary>
    <Serializable>
    Public Class MercadoriaComposicao
        Inherits ModeloBase

        Public Property MercadoriaID As Integer
        Public Property MercadoriaComposicaoID As Integer
        Public Property Quantidade As Decimal
    End Class
End Namespace
