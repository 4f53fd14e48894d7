Namespace Modelo
    ''' <summary>
    ''' Sale line (table A_CAIXA_VENDA_ITEM), linked to the sale by PedidoID.
    ''' </summary>
    <Serializable>
    Public Class PedidoItem
        Inherits ModeloBase
        Implements IMesaDeliveryItem

        Public Property PedidoID As Integer
        Public Property MercadoriaID As Integer
        Public Property DescricaoItem As String
        Public Property Quantidade As Decimal
        Public Property Preco As Decimal
        Public Property PrecoBruto As Decimal
        Public Property DescontoItem As Decimal
        Public Property DescontoPromocaoValor As Decimal
        Public Property ValorDescontoPromocao As Decimal
        Public Property TipoPromocao As String
        Public Property TemPromocao As Boolean
        Public Property Cancelado As Boolean Implements IMesaDeliveryItem.Cancelado
        Public Property Bar As Boolean
        Public Property Situacao As String
        Public Property ChaveSMobileItem As String
        Public Property TempoProducao As Integer
        Public Property DataHoraDigitacao As Date
        Public Property DataHoraImpressao As Date
        Public Property AtendenteItemID As Integer
        Public Property AtendenteItemNome As String
        Public Property CobrarTaxaServico As Boolean
        Public Property IgnorarDescontoAcrescimoItem As Boolean
        Public Property ObservacaoItem As String
        Public Property IDMesa As Integer
        Public Property IDMesaAuxiliar As Integer
        Public Property tipo_faturamento As Integer
        Public Property parent_guid As String
        Public Property guid_item As String
        Public Property Reimpresso As Boolean
        Public Property CodigoBarras As String
        Public Property Tamanho As String
        Public Property Cor As String
        Public Property NFCe_infAdprod As String
        Public Property Observacao As String
        Public Property Indice As Integer
        Public Property Acrescimo As Decimal
        Public Property AcrescimoPercentual As Decimal
        Public Property ComissaoItem As Decimal
        Public Property DescontoValor As Decimal
        Public Property DescontoValorDiferenca As Decimal
        Public Property SubTotal As Decimal
        Public Property ValorOutros As Decimal
        Public Property ValorTributos As Decimal
        Public Property QuantidadeDevolvida As Decimal
        Public Property QuantidadePecas As Integer
        Public Property Serial As String
        Public Property Serial_Fabricacao As Date
        Public Property Serial_Validade As Date
        Public Property NFCe_CST As String
        Public Property NFCe_CFOPItem As Integer
        Public Property NFCe_AliquotaItem As Decimal
        Public Property NFCe_Desconto As Decimal
        Public Property NFCe_DescontoImpressao As Decimal
        Public Property NFCe_ValorProd As Decimal
        Public Property NFCe_ValorBaseICMS As Decimal
        Public Property NFCe_ValorICMS As Decimal
        Public Property NFCe_vICMSDeson As Decimal
        ''' <summary>The product's ad rem rate of retained single-phase ICMS, copied by 003's Core when the note is built; not stored.</summary>
        <IgnorarPropriedade>
        Public Property ICMS_adRemICMSRet As Decimal
        Public Property NFCe_ValorBasePisCofins As Decimal
        Public Property NFCe_ValorPis As Decimal
        Public Property NFCe_ValorCofins As Decimal

        Public Property DescontoPercentual As Decimal
        Public Property ClubePromocao As String
        Public Property PromocaoID As Integer
        Public Property TipoPrecoItem As String
        Public Property PrecoCupomFiscal As Decimal
        Public Property QuantidadeTruncada As Decimal
        Public Property IsCodigoBalanca As Boolean
        Public Property BarClienteNome As String
        Public Property pedido_sequencia As Integer
        <IgnorarPropriedade>
        Public Property Mercadoria As Mercadoria Implements IMesaDeliveryItem.Mercadoria
        <IgnorarPropriedade>
        Public Property Acompanhamentos As List(Of MesaItemAcomp)
        <IgnorarPropriedade>
        Public Property Adicionais As List(Of MesaItem)
        <IgnorarPropriedade>
        Public Property AdicionalMesaItemGUID As String
        <IgnorarPropriedade>
        Public Property NumeroChamada As String

        <IgnorarPropriedade>
        Public Property DataHoraRegistro As Date Implements IMesaDeliveryItem.DataHoraRegistro

        ''' <summary>The item's value after its discount (SubTotal less DescontoItem), as the receipts sum it; not stored.</summary>
        <IgnorarPropriedade>
        Public ReadOnly Property Total As Decimal
            Get
                Return SubTotal - DescontoItem
            End Get
        End Property
        <IgnorarPropriedade>
        Public Property PedidoItemID As Integer
        ''' <summary>The combo entries of this line, each naming the line (PedidoItemID) it goes with; not stored.</summary>
        <IgnorarPropriedade>
        Public Property Combo As List(Of PedidoItemCombo)

        ' Other names callers give to columns above (no column of their own).
        <IgnorarPropriedade>
        Public Property QuantidadeVendida As Decimal
            Get
                Return Quantidade
            End Get
            Set(value As Decimal)
                Quantidade = value
            End Set
        End Property
        <IgnorarPropriedade>
        Public Property CodigoMercadoria As Integer
            Get
                Return MercadoriaID
            End Get
            Set(value As Integer)
                MercadoriaID = value
            End Set
        End Property
        <IgnorarPropriedade>
        Public Property Cores As String
            Get
                Return Cor
            End Get
            Set(value As String)
                Cor = value
            End Set
        End Property
        <IgnorarPropriedade>
        Public Property Tam As String
            Get
                Return Tamanho
            End Get
            Set(value As String)
                Tamanho = value
            End Set
        End Property

        ''' <summary>
        ''' Deep copy by binary serialization, as Pedido.Clone.
        ''' </summary>
        Public Function Clone() As Object
            Using ms As New IO.MemoryStream()
                Dim bf As New Runtime.Serialization.Formatters.Binary.BinaryFormatter()
                bf.Serialize(ms, Me)
                ms.Position = 0
                Return bf.Deserialize(ms)
            End Using
        End Function
    End Class

    ''' <summary>An entry of a sale line's combo: the line (PedidoItemID) of the accompaniment it stands for.</summary>
    <Serializable>
    Public Class PedidoItemCombo
        Public Property AcompanhamentoPedidoItemID As Integer
    End Class
End Namespace
