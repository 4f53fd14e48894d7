Namespace Modelo
    ''' <summary>
    ''' Side item of a table item (table mesaitemacomp).
    ''' </summary>
    <Serializable>
    Public Class MesaItemAcomp
        Inherits ModeloBase

        Public Property CodigoMercadoria As Integer
        Public Property Descricao As String
        Public Property Preco As Decimal
        Public Property Quantidade As Decimal
        Public Property GUIDItem As String
        Public Property NumeroMesa As Integer
        <IgnorarPropriedade>
        Public Property PedidoItemID As Integer
    End Class
End Namespace
