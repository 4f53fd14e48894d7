' Models one restaurant delivery order: customer, delivery address, courier, cancellation,
' scheduling and money fields, plus its item and payment lists. Platform, status and type codes
' are kept as Integer properties, and each has a matching "Choice" property that casts the integer
' to or from its enum. Money flows one way: GetSubTotal sums the item totals, GetTotal builds on
' the stored Subtotal, and SetTotal runs both in that order. Clone makes a deep copy by
' binary-serializing the whole object graph.
Imports System.ComponentModel
Imports Mireria.DataManager.Versionamento

Namespace Modelo
<Serializable>
<BaseRestaurante>
Public Class Delivery
    Inherits ModeloBase
    Implements ICloneable

    ''' <summary>
    ''' These texts are the same as the Description attributes of the matching OrigemEnum members.
    ''' </summary>
    Private Const IFOOD_CONST As String = "iFood"
    Private Const UBEREATS_CONST As String = "UberEats"
    Private Const NORTENEX_CONST As String = "NorteNex"
    Private Const DELIVERYPROPRIO_CONST As String = "Delivery Proprio"
    Private Const PEDEAI_CONST As String = "Pede.ai"
    Private Const AIQFOME_CONST As String = "Aiqfome"
    Private Const QUADERIX_CONST As String = "QuadeRix"
    Private Const QUERO_DELIVERY_CONST As String = "Quero Delivery"

    ''' <summary>
    ''' No member has an explicit value, so members number from 0 in declaration order (DELIVERY =
    ''' 0, QUERODELIVERY = 7). Reordering or inserting members changes which member an existing
    ''' Origem integer maps to; add new members at the end.
    ''' </summary>
    Public Enum OrigemEnum
        <Description("Delivery Proprio")> DELIVERY
        <Description("iFood")> IFOOD
        <Description("NorteNex")> NORTENEX
        <Description("UberEats")> UBEREATS
        <Description("Pede.ai")> PEDEAI
        <Description("Aiqfome")> AIQFOME
        <Description("QuadeRix")> QUADERIX
        <Description("Quero Delivery")> QUERODELIVERY
    End Enum

	''' <summary>
	''' PADRAO is 0, so a new order with PedidoUsuarioTipo unset reads as a standard order.
	''' </summary>
	Public Enum PedidoUsuarioTipoEnum
		<Description("Padrão")> PADRAO         'Pedido Padrao
		<Description("Mesa")> MESA         'Pedido de Mesa (consumo no restaurante)
		<Description("Balcao")> BALCAO        'Pedido de Balcao (consumo no balcao)
	End Enum

	''' <summary>
	''' The values run from 0 (PENDENTE) to 9 (AGENDADO) in declaration order, and both Status and
	''' CancelamentoStatus depend on that order. A new instance has Status 0, which is PENDENTE.
	''' </summary>
	Public Enum StatusEnum
        <Description("Pedidos Pendentes")> PENDENTE
        <Description("Pedidos em Preparo")> COZINHA
        <Description("Pedidos em Trânsito")> DESPACHADO
        <Description("Retirada pelo Cliente")> RETIRADA
        <Description("Solicitação de Cancelamento")> CANCELANDO
        <Description("Finalizado")> FINALIZADO
        <Description("Preparação")> PREPARACAO
        <Description("Na mesa - Pedidos Prontos")> MESA
        <Description("No balcão  - Pedidos Prontos")> BALCAO
        <Description("Pedidos Agendados")> AGENDADO
    End Enum

    Public Enum CancelamentoOrigemEnum
        <Description("Nenhum")> NENHUM
        <Description("Cancelado pelo Restaurante")> RESTAURANTE
        <Description("Cancelado pelo Cliente")> CLIENTE
        <Description("Cancelado pelo iFood")> IFOOD
        <Description("Cancelado pelo NorteNex")> NORTENEX
        <Description("Cancelado pelo Quero Delivery")> QUERODELIVERY
    End Enum

    ''' <summary>
    ''' IFOOD_RESTAURANTE (3) is its own member, not a bit combination of IFOOD and RESTAURANTE.
    ''' </summary>
    Public Enum DescontoOrigemEnum
        <Description("Sem Desconto")> NENHUM
        <Description("Desconto Restaurante")> RESTAURANTE
        <Description("Desconto iFood")> IFOOD
        <Description("DescontoiFood e Restaurante")> IFOOD_RESTAURANTE
    End Enum

    Public Enum EntregaTipoEnum
        <Description("Entrega")> DELIVERY
        <Description("Retirada")> RETIRADA
    End Enum

    Public Enum EntregadorOrigemEnum
        <Description("Sem Entrega")> NENHUM
        <Description("Entrega pelo Restaurante")> RESTAURANTE
        <Description("Entrega pelo iFood")> IFOOD
        <Description("Entrega pelo UberEats")> UBEREATS
        <Description("Entrega pelo Pede.ai")> PEDEAI
        <Description("Entrega pelo Aiqfome")> AIQFOME
        <Description("Entrega pelo QuadeRix")> QUADERIX
    End Enum

    ''' <summary>
    ''' A new order gets a fresh GUID, empty item and payment lists, and the local time as DataHora.
    ''' Every other DateTime property stays DateTime.MinValue until it is set.
    ''' </summary>
    Public Sub New()
        Uuid = Guid.NewGuid.ToString()
        Itens = New List(Of DeliveryItem)
        Pagamentos = New List(Of DeliveryPagamento)
        DataHora = DateTime.Now
    End Sub

    Public Sub New(uuid As String)
        ' A Nothing or empty uuid falls back to a new GUID, so Uuid is never empty after
        ' construction.
        If String.IsNullOrEmpty(uuid) Then
            uuid = Guid.NewGuid().ToString()
        End If
        Me.Uuid = uuid
        Me.Itens = New List(Of DeliveryItem)
        Me.Pagamentos = New List(Of DeliveryPagamento)
        Me.DataHora = DateTime.Now
    End Sub

    Public Property Uuid As String
    Public Property ReferenciaId As String
    Public Property IntegracaoId As String
    Public Property DataHora As DateTime
    Public Property Status As Integer
    <IgnorarPropriedade>
    Public Property StatusChoice As StatusEnum
        Get
            ' CType does not check the range. A stored Status of 42 gives an enum value with no
            ' named member, and no exception is thrown. The other Choice getters behave the same
            ' way.
            Return CType(Status, StatusEnum)
        End Get
        Set(value As StatusEnum)
            Status = value
        End Set
    End Property
    Public Property Origem As Integer
    <IgnorarPropriedade>
    Public Property OrigemChoice As OrigemEnum
        Get
            Return CType(Origem, OrigemEnum)
        End Get
        Set(value As OrigemEnum)
            Origem = value
        End Set
    End Property
    Public Property EmpresaId As Integer

	<VersaoBancoDados(VersaoBanco.V21)>
    Public Property PedidoUsuarioId As String
	<VersaoBancoDados(VersaoBanco.V21)>
    Public Property PedidoUsuarioTipo As Integer
	<IgnorarPropriedade>
	Public Property PedidoUsuarioTipoChoice As PedidoUsuarioTipoEnum
		Get
			Return CType(PedidoUsuarioTipo, PedidoUsuarioTipoEnum)
		End Get
		Set(value As PedidoUsuarioTipoEnum)
			PedidoUsuarioTipo = value
		End Set
	End Property
	<VersaoBancoDados(VersaoBanco.V21)>
    Public Property DataHoraEntregaAgendamentoInicial As DateTime
	<VersaoBancoDados(VersaoBanco.V21)>
    Public Property DataHoraEntregaAgendamentoFinal As DateTime

    Public Property EmpresaUnidade As String
    Public Property AtendenteId As Integer
    Public Property AtendenteNome As String
    Public Property Cancelado As Boolean

    Public Property CancelamentoOrigem As Integer
    <IgnorarPropriedade>
    Public Property CancelamentoOrigemChoice As CancelamentoOrigemEnum
        Get
            Return CType(CancelamentoOrigem, CancelamentoOrigemEnum)
        End Get
        Set(value As CancelamentoOrigemEnum)
            CancelamentoOrigem = value
        End Set
    End Property

    Public Property CancelamentoMotivo As String
    Public Property CancelamentoAtendenteId As Integer
    Public Property CancelamentoAtendenteNome As String
    Public Property Agendado As Boolean
    Public Property DataHoraPreparo As DateTime
    Public Property DataHoraEntrega As DateTime
    Public Property DataHoraFinalizado As DateTime
    Public Property TempoPreparo As Integer

    Public Property ClienteId As Integer
    Public Property ClienteCpf As String
    Public Property ClienteNome As String
    Public Property ClienteTelefone As String

    Public Property EntregaTipo As Integer
    <IgnorarPropriedade>
    Public Property EntregaTipoChoice As EntregaTipoEnum
        Get
            Return CType(EntregaTipo, EntregaTipoEnum)
        End Get
        Set(value As EntregaTipoEnum)
            EntregaTipo = value
        End Set
    End Property
    Public Property EntregaTaxa As Double
	<VersaoBancoDados(VersaoBanco.V19)>
    Public Property EntregaPequenaTaxa As Double
	<VersaoBancoDados(VersaoBanco.V19)>
    Public Property TaxaExtra As Double
    Public Property EntregaEndereco As String
    Public Property EntregaNumero As String
    Public Property EntregaBairro As String
    Public Property EntregaCidade As String
    Public Property EntregaUf As String
    Public Property EntregaCep As String
    Public Property EntregaComplemento As String

    Public Property EntregaPontoReferencia As String

	<VersaoBancoDados(VersaoBanco.V25)>
	Public Property CodigoColeta As String

    <IgnorarPropriedade>
    Public ReadOnly Property EntregaCompleta As String
        Get
            ' The number is added only when both street and number are present. For example,
            ' Endereco "Rua A", Numero "10", Bairro "Centro", empty Cidade and Uf "SP" give "Rua
            ' A, 10 - Centro - SP". Or evaluates both sides, but neither side has side effects.
            Dim Num As String = If(String.IsNullOrEmpty(EntregaEndereco) Or String.IsNullOrEmpty(EntregaNumero), "", ", " & EntregaNumero)
            Dim Bai As String = If(String.IsNullOrEmpty(EntregaBairro), "", " - " & EntregaBairro)
            Dim Cid As String = If(String.IsNullOrEmpty(EntregaCidade), "", " - " & EntregaCidade)
            Dim Est As String = If(String.IsNullOrEmpty(EntregaUf), "", " - " & EntregaUf)
            ' Each part is added only if it is non-empty, so with an empty street and Bairro
            ' "Centro" the result is " - Centro". CEP, complement and reference point are never
            ' included.
            Return EntregaEndereco & Num & Bai & Cid & Est
        End Get
    End Property

    Public Property EntregadorOrigem As Integer
    <IgnorarPropriedade>
    Public Property EntregadorOrigemChoice As EntregadorOrigemEnum
        Get
            Return CType(EntregadorOrigem, EntregadorOrigemEnum)
        End Get
        Set(value As EntregadorOrigemEnum)
            EntregadorOrigem = value
        End Set
    End Property
    Public Property EntregadorId As Integer
    Public Property EntregadorNome As String
    Public Property EntregadorLocalizador As String

    Private subtotalValue As Double

    Public Property Subtotal As Double
        Get
            Return subtotalValue
        End Get
        Set(value As Double)
            ' Math.Round with two digits uses the default midpoint-to-even rounding. For example,
            ' 10.126 is stored as 10.13, so Subtotal never keeps more than two decimals.
            subtotalValue = Math.Round(value, 2)
        End Set
    End Property

    Public Property DescontoOrigem As Integer
    <IgnorarPropriedade>
    Public Property DescontoOrigemChoice As DescontoOrigemEnum
        Get
            Return CType(DescontoOrigem, DescontoOrigemEnum)
        End Get
        Set(value As DescontoOrigemEnum)
            DescontoOrigem = value
        End Set
    End Property

    Private descontoValue As Double

    Public Property Desconto As Double
        Get
            Return descontoValue
        End Get
        Set(value As Double)
            descontoValue = Math.Round(value, 2)
        End Set
    End Property

    <IgnorarPropriedade>
    Public Property DescontoPercentual As Double

    Private totalValue As Double

    Public Property Total As Double
        Get
            Return totalValue
        End Get
        Set(value As Double)
            ' SetTotal assigns GetTotal's result here, so the rounding happens once, on the final
            ' figure.
            totalValue = Math.Round(value, 2)
        End Set
    End Property

    <VersaoBancoDados(VersaoBanco.V16)>
    Public Property Observacao As String

    <IgnorarPropriedade>
    Public Property Itens As List(Of DeliveryItem)

    <IgnorarPropriedade>
    Public Property Pagamentos As List(Of DeliveryPagamento)

    <VersaoBancoDados(VersaoBanco.V17)>
    Public Property PendenteFinalizacaoPortal As Boolean

    <IgnorarPropriedade>
    Public ReadOnly Property DescontoValor As Decimal
        Get
            ' When Desconto is zero, the promotion discount alone is returned, unchanged.
            If Desconto = 0.0 Then
                Return DescontoValorPromocao
            End If
            ' Desconto is a Double and DescontoValorPromocao a Decimal, so the sum is computed as
            ' a Double and then converted back. Desconto 5 with a promotion of 2.5 gives 7.5.
            Return CType(Desconto + DescontoValorPromocao, Decimal)
        End Get
    End Property

    Private embalagemTaxaValue As Decimal
	<VersaoBancoDados(VersaoBanco.V20)>
    Public Property EmbalagemTaxa() As Decimal
        Get
            Return embalagemTaxaValue
        End Get
        Set(value As Decimal)
            ' Unlike Subtotal, Desconto and Total, this value is stored without rounding.
            embalagemTaxaValue = value
        End Set
    End Property

	<VersaoBancoDados(VersaoBanco.V20)>
    Public Property PedeaiLeveAi As Boolean

	<VersaoBancoDados(VersaoBanco.V22)>
	Public Property SoftDeliveryID As String

	<VersaoBancoDados(VersaoBanco.V22)>
	Public Property SoftDeliveryStatus As String

	<VersaoBancoDados(VersaoBanco.V22)>
	Public Property SoftDeliveryStatusDescription As String

	<VersaoBancoDados(VersaoBanco.V28)>
	Public Property CancelamentoStatus As Integer
	<IgnorarPropriedade>
	Public Property StatusAnteriorAoCancelamento As StatusEnum
		Get
			' CancelamentoStatus reuses StatusEnum, so it decodes by the same 0-to-9 positions as
			' Status.
			Return CType(CancelamentoStatus, StatusEnum)
		End Get
		Set(value As StatusEnum)
			CancelamentoStatus = value
		End Set
	End Property

	<VersaoBancoDados(VersaoBanco.V29)>
    Public Property pedido_sequencia() As Integer

	<VersaoBancoDados(VersaoBanco.V29)>
    Public Property pedido_prioridade() As Integer

	<VersaoBancoDados(VersaoBanco.V31)>
    Public Property category() As String

	<VersaoBancoDados(VersaoBanco.V32)>
	Public Property DescontoValorPromocao As Decimal

    Public Sub SetTotal()
        ' Subtotal must be set first, because GetTotal reads the stored Subtotal property rather
        ' than recomputing it from the items.
        Me.Subtotal = Me.GetSubTotal()
        Me.Total = Me.GetTotal()
    End Sub

    Public Function GetSubTotal() As Double
        Dim subTotal As Double = 0
        ' Cancelled items add 0, so they stay in the list but do not count. The lambda adds to the
        ' captured local. If Itens has been set to Nothing, ForEach throws NullReferenceException.
        Itens.ForEach(Sub(i As DeliveryItem) subTotal += If(i.Cancelado, 0, i.Total))
        Return subTotal
    End Function

    Public Function GetTotal() As Double
        ' Only EntregaTaxa is added. EntregaPequenaTaxa, TaxaExtra and EmbalagemTaxa do not enter
        ' the total. Subtotal 50, DescontoValor 7.5 and EntregaTaxa 5 give 47.5. The Double and
        ' Decimal operands are combined as Double.
        Return Me.Subtotal - DescontoValor + Me.EntregaTaxa
    End Function

    Public Function Clone() As Object Implements ICloneable.Clone
        ' Everything reachable from this instance, including the base class and every item and
        ' payment, must be serializable, or Serialize throws SerializationException.
        Using buffer As IO.MemoryStream = New IO.MemoryStream()
            Dim format As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
            format.Serialize(buffer, Me)
            ' The stream has to be rewound to the start, or Deserialize would read from the end
            ' position that Serialize left behind.
            buffer.Position = 0
            ' The copy shares no list or item instances with the source, but it keeps the same
            ' Uuid, so callers needing a distinct identity must assign one.
            Return CType(format.Deserialize(buffer), Delivery)
        End Using
    End Function

End Class
End Namespace
