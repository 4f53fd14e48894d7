Namespace Modelo
    ''' <summary>
    ''' Raw material used by a sale line (table A_CAIXA_VENDA_ITEM_COMPOSICAO), matched to the line by
    ''' ChaveIDItem (the line's ChaveSMobileItem); VendaLog marks it as sent to the back office.
    ''' </summary>
    <Serializable>
    Public Class PedidoItemComposicao
        Inherits ModeloBase

        Public Property ChaveIDItem As String
        Public Property MercadoriaComposicaoID As Integer
        Public Property Quantidade As Decimal
        Public Property VendaLog As Boolean
    End Class
End Namespace
