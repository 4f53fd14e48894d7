Namespace Modelo
    ''' <summary>
    ''' An order called on the order-ready panel (table A_CAIXA_PAINEL_CHAMADA_REGISTRO): its number and when.
    ''' </summary>
    <Serializable>
    Public Class PainelChamadaRegistro
        Inherits ModeloBase

        Public Property Pedido As String
        Public Property Data As Date
    End Class
End Namespace
