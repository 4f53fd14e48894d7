' Represents one line of a delivery order: the product, the quantity and price sold, discount and
' surcharge, a list of sub-items, and cancellation and kitchen-tracking data. Setters round
' quantities and money values as they are stored, so the rounding rules apply at assignment time.
' GetSubTotal, GetAdicionaisTotal and GetTotal compute values from the current fields, and
' SetAdicionaisTotal and SetTotal store those results in AdicionaisTotal and Total.
' Acompanhamentos, Sabores and Adicionais filter SubItens by their PizzaSabor and Adicional flags.
' Clone makes a deep copy by serializing the whole object graph through BinaryFormatter.
Imports Mireria.Configuracao
Imports Mireria.DataManager.Versionamento

Namespace Modelo

    ''' <summary>
    ''' Clone depends on this attribute, because BinaryFormatter throws a SerializationException for
    ''' any type in the graph that is not marked serializable. That includes ModeloBase,
    ''' DeliverySubItem and Mercadoria.
    ''' </summary>
    <Serializable()>
    <BaseRestaurante>
    Public Class DeliveryItem

        Inherits ModeloBase
        Implements ICloneable
        Implements IMesaDeliveryItem


#Region "Construtores"

        ''' <summary>
        ''' Gives the item a fresh random GUID and an empty sub-item list. DeliveryUuid and
        ''' SetorImpressao stay Nothing.
        ''' </summary>
        Public Sub New()
            Uuid = Guid.NewGuid.ToString()
            SubItens = New List(Of DeliverySubItem)()
        End Sub

        ''' <summary>
        ''' A call with a single string argument, such as New("abc"), binds here rather than to the
        ''' two-parameter overload, because VB prefers the candidate that needs no optional
        ''' defaults. That string therefore becomes the item's own Uuid, not DeliveryUuid.
        ''' </summary>
        Public Sub New(ByVal uuid As String)

            ' Nothing or an empty string is replaced with a new GUID, so every constructed item
            ' has a non-empty Uuid.
            If String.IsNullOrEmpty(uuid) Then
                uuid = Guid.NewGuid.ToString()
            End If

            ' VB names are case-insensitive, so a bare uuid here means the parameter; Me. is
            ' needed to reach the property.
            Me.Uuid = uuid
            SubItens = New List(Of DeliverySubItem)()
        End Sub

        ''' <summary>
        ''' Only this overload sets DeliveryUuid. If uuid is omitted it defaults to "", which the
        ''' check below turns into a new GUID.
        ''' </summary>
        Public Sub New(ByVal deliveryUuid As String, Optional ByVal uuid As String = "")

            If String.IsNullOrEmpty(uuid) Then
                uuid = Guid.NewGuid.ToString()
            End If

            Me.Uuid = uuid
            Me.DeliveryUuid = deliveryUuid
            SubItens = New List(Of DeliverySubItem)()

        End Sub

#End Region

#Region "Propriedades"

        Private _Uuid As String
        ''' <summary>
        ''' ID do registro, prevendo o caso de local sem internet e tentativa posterior de cadastro
        ''' </summary>
        Public Property Uuid() As String
            ' Usada para controlar registros já inseridos ao sincronizar dados online
            Get
                Return _Uuid
            End Get
            Set(ByVal value As String)
                _Uuid = value
            End Set
        End Property

        Private _DeliveryUuid As String
        ''' <summary>
        ''' Id da pré-venda (Delivery) na qual está o item
        ''' </summary>
        Public Property DeliveryUuid() As String
            Get
                Return _DeliveryUuid
            End Get
            Set(ByVal value As String)
                _DeliveryUuid = value
            End Set
        End Property

        ''' <summary>
        ''' Backing field for CodigoMercadoria, which Codigo also reads and writes.
        ''' </summary>
        Private _Codigo As Integer
        Public Property CodigoMercadoria() As Integer
            Get
                Return _Codigo
            End Get
            Set(ByVal value As Integer)
                _Codigo = value
            End Set
        End Property

        Private _CodigoExibicao As String
        Public Property CodigoExibicao() As String
            Get
                Return _CodigoExibicao
            End Get
            Set(ByVal value As String)
                _CodigoExibicao = value
            End Set
        End Property

        Private _Descricao As String
        Public Property Descricao() As String
            Get
                Return _Descricao
            End Get
            Set(ByVal value As String)
                _Descricao = value
            End Set
        End Property

        Private _Categoria As String
        Public Property Categoria() As String
            Get
                Return _Categoria
            End Get
            Set(ByVal value As String)
                _Categoria = value
            End Set
        End Property

        Private quantidadeValue As Double
        Public Property QuantidadeVendida() As Double
            Get
                Return quantidadeValue
            End Get
            Set(ByVal value As Double)
                ' Stored with 3 decimals, for example 1.23456 becomes 1.235. Math.Round's default
                ' rounds exact midpoints to the even digit. Quantidade writes through this setter
                ' too, so the same rounding applies.
                quantidadeValue = Math.Round(value, 3)
            End Set
        End Property

        Private precoValue As Double
        Public Property PrecoVendido() As Double
            Get
                Return precoValue
            End Get
            Set(ByVal value As Double)
                ' Rounded to 2 decimals only while MireriaConfig.TipoCalculoItem equals 1;
                ' otherwise the full value is kept. The setting is read at assignment time, so
                ' changing it later does not re-round values already stored.
                If MireriaConfig.TipoCalculoItem = 1 Then
                    precoValue = Math.Round(value, 2)
                Else
                    precoValue = value
                End If
            End Set
        End Property

        Private adicionaisTotalValue As Double
        ''' <summary>
        ''' Valor bruto com todos os adicionais, antes dos ajustes de desconto
        ''' </summary>
        Public Property AdicionaisTotal() As Double
            Get
                Return adicionaisTotalValue
            End Get
            Set(ByVal value As Double)
                ' Always rounded to 2 decimals, unlike PrecoVendido and Total, which depend on the
                ' configuration.
                adicionaisTotalValue = Math.Round(value, 2)
            End Set
        End Property

        Private descontoValue As Double
        Public Property Desconto() As Double
            Get
                Return descontoValue
            End Get
            Set(ByVal value As Double)
                descontoValue = Math.Round(value, 2)
            End Set
        End Property

        Private acrescimoValue As Double
        Public Property Acrescimo() As Double
            Get
                Return acrescimoValue
            End Get
            Set(ByVal value As Double)
                acrescimoValue = Math.Round(value, 2)
            End Set
        End Property

        ''' <summary>
        ''' Holds whatever was last assigned. It is not recomputed when price, quantity or sub-items
        ''' change, so SetTotal must be called again after such changes.
        ''' </summary>
        Private totalValue As Double
        Public Property Total() As Double
            Get
                Return totalValue
            End Get
            Set(ByVal value As Double)
                ' Same rule as PrecoVendido: 2 decimals only when TipoCalculoItem is 1. For
                ' example, 9.999 is kept as 9.999 under any other setting.
                If MireriaConfig.TipoCalculoItem = 1 Then
                    totalValue = Math.Round(value, 2)
                Else
                    totalValue = value
                End If
            End Set
        End Property

        Private _Observacoes As String
        <MemoPropriedade>
        Public Property Observacoes() As String
            Get
                Return _Observacoes
            End Get
            Set(ByVal value As String)
                _Observacoes = value
            End Set
        End Property

        Private _Ordem As Integer
        Public Property Ordem() As Integer
            Get
                Return _Ordem
            End Get
            Set(ByVal value As Integer)
                _Ordem = value
            End Set
        End Property

        Private _Cancelado As Boolean
        Public Property Cancelado() As Boolean Implements IMesaDeliveryItem.Cancelado
            Get
                Return _Cancelado
            End Get
            Set(ByVal value As Boolean)
                _Cancelado = value
            End Set
        End Property

        ''' <summary>
        ''' Stays DateTime.MinValue until something assigns it.
        ''' </summary>
        Private _CanceladoDataHora As DateTime
        Public Property CanceladoDataHora() As DateTime
            Get
                Return _CanceladoDataHora
            End Get
            Set(ByVal value As DateTime)
                _CanceladoDataHora = value
            End Set
        End Property

        Private _CanceladoMotivo As String
        Public Property CanceladoMotivo() As String
            Get
                Return _CanceladoMotivo
            End Get
            Set(ByVal value As String)
                _CanceladoMotivo = value
            End Set
        End Property

        Private _CanceladoUsuarioNome As String
        Public Property CanceladoUsuarioNome() As String
            Get
                Return _CanceladoUsuarioNome
            End Get
            Set(ByVal value As String)
                _CanceladoUsuarioNome = value
            End Set
        End Property

        Private _Impresso As Boolean
        Public Property Impresso() As Boolean
            Get
                Return _Impresso
            End Get
            Set(ByVal value As Boolean)
                _Impresso = value
            End Set
        End Property

        Private _Pizza As Boolean
        Public Property Pizza() As Boolean
            Get
                Return _Pizza
            End Get
            Set(ByVal value As Boolean)
                _Pizza = value
            End Set
        End Property

        ''' <summary>
        ''' No constructor initializes this list, so it is Nothing until assigned.
        ''' </summary>
        Private _SetorImpressao As List(Of Integer)
        <IgnorarPropriedade>
        Public Property SetorImpressao() As List(Of Integer)
            Get
                Return _SetorImpressao
            End Get
            Set(ByVal value As List(Of Integer))
                _SetorImpressao = value
            End Set
        End Property

        ''' <summary>
        ''' The constructors always create this list, but the setter accepts Nothing. The three
        ''' filter functions handle Nothing; GetAdicionaisTotal, GetTotal and SetTotal require a
        ''' non-Nothing list.
        ''' </summary>
        Private _SubItens As List(Of DeliverySubItem)
        <IgnorarPropriedade>
        Public Property SubItens() As List(Of DeliverySubItem)
            Get
                Return _SubItens
            End Get
            Set(ByVal value As List(Of DeliverySubItem))
                _SubItens = value
            End Set
        End Property

        Private _VariacaoGrade As Boolean
        ''' <summary>
        ''' Pelo mesmo motivo do MesaItem
        ''' Cada variação (tamanho e cor) será inserida como uma nova linha
        ''' </summary>
        <VersaoBancoDados(VersaoBanco.V18)>
        Public Property VariacaoGrade() As Boolean
            Get
                Return _VariacaoGrade
            End Get
            Set(ByVal value As Boolean)
                _VariacaoGrade = value
            End Set
        End Property

        Private _IgnorarDesconto As Boolean
        <IgnorarPropriedade>
        Public Property IgnorarDesconto() As Boolean
            Get
                Return _IgnorarDesconto
            End Get
            Set(ByVal value As Boolean)
                _IgnorarDesconto = value
            End Set
        End Property

        Private _IsCodigoBalanca As Boolean
        <VersaoBancoDados(VersaoBanco.V25)>
        Public Property IsCodigoBalanca() As Boolean
            Get
                Return _IsCodigoBalanca
            End Get
            Set(ByVal value As Boolean)
                _IsCodigoBalanca = value
            End Set
        End Property

        Private _pedido_cancelamento_cozinha As Integer
        <VersaoBancoDados(VersaoBanco.V29)>
        Public Property pedido_cancelamento_cozinha() As Integer
            Get
                Return _pedido_cancelamento_cozinha
            End Get
            Set(ByVal value As Integer)
                _pedido_cancelamento_cozinha = value
            End Set
        End Property

        Private _pedido_datahora_cancelamento_cozinha As Date
        <VersaoBancoDados(VersaoBanco.V29)>
        Public Property pedido_datahora_cancelamento_cozinha() As Date
            Get
                Return _pedido_datahora_cancelamento_cozinha
            End Get
            Set(ByVal value As Date)
                _pedido_datahora_cancelamento_cozinha = value
            End Set
        End Property

        Private _pedido_usuario_cancelamento_cozinha As String
        <VersaoBancoDados(VersaoBanco.V29)>
        Public Property pedido_usuario_cancelamento_cozinha() As String
            Get
                Return _pedido_usuario_cancelamento_cozinha
            End Get
            Set(ByVal value As String)
                _pedido_usuario_cancelamento_cozinha = value
            End Set
        End Property

        Private _pedido_datahora_preparo As Date
        <VersaoBancoDados(VersaoBanco.V29)>
        Public Property pedido_datahora_preparo() As Date
            Get
                Return _pedido_datahora_preparo
            End Get
            Set(ByVal value As Date)
                _pedido_datahora_preparo = value
            End Set
        End Property

        Private _pedido_datahora_pronto As Date
        <VersaoBancoDados(VersaoBanco.V29)>
        Public Property pedido_datahora_pronto() As Date
            Get
                Return _pedido_datahora_pronto
            End Get
            Set(ByVal value As Date)
                _pedido_datahora_pronto = value
            End Set
        End Property

        Private _pedido_datahora_entregue As Date
        <VersaoBancoDados(VersaoBanco.V29)>
        Public Property pedido_datahora_entregue() As Date
            Get
                Return _pedido_datahora_entregue
            End Get
            Set(ByVal value As Date)
                _pedido_datahora_entregue = value
            End Set
        End Property

        Private _pedido_status As String
        <VersaoBancoDados(VersaoBanco.V29)>
        Public Property pedido_status() As String
            Get
                Return _pedido_status
            End Get
            Set(ByVal value As String)
                _pedido_status = value
            End Set
        End Property

        Private _SemDescontoConvenio As Boolean
        <VersaoBancoDados(VersaoBanco.V32)>
        Public Property SemDescontoConvenio() As Boolean
            Get
                Return _SemDescontoConvenio
            End Get
            Set(ByVal value As Boolean)
                _SemDescontoConvenio = value
            End Set
        End Property

        Private _DataHoraRegistro As DateTime
        <IgnorarNaAtualizacao, IgnorarAoInserir, VersaoBancoDados(VersaoBanco.V32)>
        Public Property DataHoraRegistro() As DateTime Implements IMesaDeliveryItem.DataHoraRegistro
            Get
                Return _DataHoraRegistro
            End Get
            Set(ByVal value As DateTime)
                _DataHoraRegistro = value
            End Set
        End Property

        Private _Mercadoria As Mercadoria
        <IgnorarPropriedade>
        Public Property Mercadoria() As Mercadoria Implements IMesaDeliveryItem.Mercadoria
            Get
                Return _Mercadoria
            End Get
            Set(ByVal value As Mercadoria)
                _Mercadoria = value
            End Set
        End Property

        ''' <summary>
        ''' Other names callers give to QuantidadeVendida, PrecoVendido and CodigoMercadoria (no
        ''' columns of their own).
        ''' </summary>
        <IgnorarPropriedade>
        Public Property Quantidade() As Double
            Get
                ' Reads and writes QuantidadeVendida, so assigning Quantidade gets the same
                ' 3-decimal rounding.
                Return QuantidadeVendida
            End Get
            Set(ByVal value As Double)
                QuantidadeVendida = value
            End Set
        End Property

        <IgnorarPropriedade>
        Public Property Preco() As Double
            Get
                Return PrecoVendido
            End Get
            Set(ByVal value As Double)
                ' Goes through PrecoVendido, so the TipoCalculoItem rounding rule applies here
                ' too.
                PrecoVendido = value
            End Set
        End Property

        <IgnorarPropriedade>
        Public Property Codigo() As Integer
            Get
                Return CodigoMercadoria
            End Get
            Set(ByVal value As Integer)
                CodigoMercadoria = value
            End Set
        End Property

#End Region

#Region "Funções"

        ''' <summary>
        ''' Keeps sub-items with neither PizzaSabor nor Adicional set. A sub-item with both flags
        ''' set appears in Sabores and in Adicionais, so the three lists do not always split
        ''' SubItens cleanly. Each call builds a new list, so adding to or removing from the result
        ''' leaves SubItens unchanged.
        ''' </summary>
        Public Function Acompanhamentos() As List(Of DeliverySubItem)
            Return If(Me.SubItens Is Nothing,
                   New List(Of DeliverySubItem),
                   Me.SubItens.Where(Function(w) Not w.PizzaSabor And Not w.Adicional).ToList())
        End Function

        ''' <summary>
        ''' Returns an empty list rather than Nothing when SubItens is Nothing, so callers can
        ''' iterate the result directly.
        ''' </summary>
        Public Function Sabores() As List(Of DeliverySubItem)
            Return If(Me.SubItens Is Nothing,
                   New List(Of DeliverySubItem),
                   Me.SubItens.Where(Function(w) w.PizzaSabor).ToList())
        End Function

        Public Function Adicionais() As List(Of DeliverySubItem)
            Return If(Me.SubItens Is Nothing,
                   New List(Of DeliverySubItem),
                   Me.SubItens.Where(Function(w) w.Adicional).ToList())
        End Function

        ''' <summary>
        ''' Stores the sum of every sub-item's Total, rounded to 2 decimals by the AdicionaisTotal
        ''' setter.
        ''' </summary>
        Public Sub SetAdicionaisTotal()
            Me.AdicionaisTotal = Me.GetAdicionaisTotal()
        End Sub

        ''' <summary>
        ''' Recomputes from the current fields instead of reading the stored AdicionaisTotal, so
        ''' calling SetAdicionaisTotal first is not needed for this result.
        ''' </summary>
        Public Sub SetTotal()
            Me.Total = Me.GetTotal
        End Sub

        Public Function GetTotal() As Double
            ' Example: PrecoVendido 10.5 and QuantidadeVendida 2 give 21; Acrescimo 1, Desconto 3
            ' and sub-items totaling 4 + 2.5 = 6.5 give 21 + 1 - 3 + 6.5 = 25.5. Desconto is
            ' subtracted as stored; IgnorarDesconto and SemDescontoConvenio are not read here.
            Return Me.GetSubTotal() + Me.Acrescimo - Me.Desconto + Me.GetAdicionaisTotal()
        End Function

        Public Function GetSubTotal() As Double
            ' Not rounded here. With TipoCalculoItem other than 1, a price of 3.333 times quantity
            ' 3 returns 9.999, and any rounding happens only when the result is assigned to Total.
            Return Me.PrecoVendido * Me.QuantidadeVendida
        End Function

        Public Function GetAdicionaisTotal() As Double
            ' Starts at 0, so an empty SubItens list contributes nothing to GetTotal.
            Dim totalAdicionais As Double = 0

            ' Adds the Total of every sub-item, including flavors and side items, not only those
            ' returned by Adicionais().
            SubItens.ForEach(Sub(i As DeliverySubItem)
                                 totalAdicionais += i.Total
                             End Sub)

            Return totalAdicionais
        End Function

        Public Function Clone() As Object Implements ICloneable.Clone
            ' Serializes the whole object graph, so SubItens, SetorImpressao and Mercadoria come
            ' back as separate copies that the original no longer shares.
            Using ms As New IO.MemoryStream()
                Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter()
                formatter.Serialize(ms, Me)
                ' Serialize leaves the stream positioned at its end. Without rewinding to 0,
                ' Deserialize would start reading past the written data and fail.
                ms.Position = 0
                Return DirectCast(formatter.Deserialize(ms), DeliveryItem)
            End Using
        End Function

#End Region

    End Class

End Namespace
