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
        Public Property IDPromocao As Integer
        Public Property QuantidadeCriterio As Decimal
        Public Property LimitePromocoesPorPedido As Integer
        Public Property DescontoValor As Decimal
        Public Property PrecoFixo As Decimal
        Public Property ClubeNome As String
        Public Property IDMercadoriaBrinde As Integer
        Public Property PromocaoCombo As Boolean
        Public Property PromocaoQuantidade As Decimal
        Public Property PromocaoQuantidadeBonificada As Integer
        Public Property PromocaoQuantidadeTipo As String
        Public Property PromocaoMultiplos As Integer
        Public Property PromocaoDataFim As DateTime
        Public Property PromocaoHoraFim As DateTime
        Public Property DiaHoraInicio As DateTime
        Public Property DiaHoraFim As DateTime
        Public Property DiaSegunda As Boolean
        Public Property DiaTerca As Boolean
        Public Property DiaQuarta As Boolean
        Public Property DiaQuinta As Boolean
        Public Property DiaSexta As Boolean
        Public Property DiaSabado As Boolean
        Public Property DiaDomingo As Boolean
        Public Property Lancamento_DataHora As DateTime
        Public Property PromocaoAplicada As String
        Public Property PromocaoDataInicio As DateTime
        Public Property PromocaoHoraInicio As DateTime
        Public Property DescontoTipo As String
    End Class
End Namespace
