' Holds one ordered item of a table or delivery account, and derives its money values and
' production time from its price, quantity and service-charge flag. ValorItem, ValorSubTotalItem
' and ValorServico all read PrecoVendido, QuantidadeVendida, Cobrar10 and PercentualServico, so
' changing any of these changes all three results together. Clone makes an independent copy
' through binary serialization, which the Serializable mark on the class allows. Two equality
' comparers let collections match items either by a wide set of fields or by ID plus GUIDItem
' alone.
Namespace Modelo


    <System.Serializable>
    <BaseRestaurante>
    Public Class MesaItem
        Inherits ModeloBase
        Implements ICloneable
        Implements IMesaDeliveryItem

        <Obsolete, IgnorarPropriedade> Public Property NumeroMesa As String
        Public Property IDMesa As Integer
        Public Property Remover As Boolean
        ''' <summary>
        ''' Both lists start empty, not Nothing, on every new instance, so callers can add to them
        ''' at once; an entry in Adicionais is itself a MesaItem, so add-ons can nest.
        ''' </summary>
        <IgnorarPropriedade> Public Property Acompanhamentos As New List(Of MesaItemAcomp)
        <IgnorarPropriedade> Public Property Adicionais As New List(Of MesaItem)
        Public Property Cobrar10 As Boolean
        <Obsolete, IgnorarPropriedade> Public Property MesaNumero As Integer
        Public Property DataHoraPainelChamada As Date
        Public Property DataHoraPronto As Date
        Public Property CodigoMercadoria As Integer
        Public Property PrecoVendido As Double
        Public Property QuantidadeVendida As Double
        Public Property Cancelado As Boolean Implements IMesaDeliveryItem.Cancelado
        Public Property NumeroMesaOrigem As Integer
        Public Property IDOrigem As Integer
        <IgnorarPropriedade> Public Property AdicionalMesaItemGUID As String
        Public Property Descricao As String
        Public Property Selecionado As Boolean
        Public Property Pronto As Boolean
        Public Property Couvert As Boolean
        <IgnorarPropriedade> Public Property ListaSetoresImpressao As List(Of Integer)
        <IgnorarPropriedade> Public Property QuantidadeOrigem As Double
        <IgnorarNaAtualizacao, IgnorarAoInserir> Public Property DataHoraRegistro As Date Implements IMesaDeliveryItem.DataHoraRegistro

        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.V9)>
        Public Property BarClienteNome As String

        Public Property AtendenteItem As Integer
        ''' <summary>Other name of AtendenteItem (no column of its own).</summary>
        <IgnorarPropriedade>
        Public Property AtendenteID As Integer
            Get
                Return AtendenteItem
            End Get
            Set(value As Integer)
                ' The setter writes straight into AtendenteItem, so both names always read the
                ' same value and setting either one changes both.
                AtendenteItem = value
            End Set
        End Property
        Public Property Observacao As String
        Public Property AtendenteItemNome As String
        Public Property GUIDItem As String
        Public Property Impresso As Boolean
        Public Property NaoAgrupar As Boolean

        Public Property QuantidadeCancelada As Double
        Public Property CodigoPesquisa As String
        Public Property AdicionalMesaItemID As Integer
        Public Property CancelamentoUsuario As String
        Public Property CancelamentoDataHora As DateTime
        Public Property CancelamentoMotivo As String
        Public Property Delivery As Boolean
        <System.ComponentModel.Description("Acomp")>
        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.V13)>
        Public Property ItemDependencias As String
        Public Property Setor As String
        <IgnorarPropriedade> Public Property Painel As Boolean
        Public Property SemDescontoConvenio As Boolean
        <IgnorarPropriedade> Public Property IDAuxiliar As String
        <IgnorarPropriedade> Public Property NumeroChamada As String
        <IgnorarPropriedade> Public ReadOnly Property ValorItem() As Double
            Get
                Dim val As Double
                ' With Cobrar10 set, the service percentage is added to the unit price before
                ' multiplying by quantity; for example price 20, quantity 2 and 10 percent give 20
                ' × 1.1 × 2 = 44, and without the flag 20 × 2 = 40.
                If Cobrar10 Then
                    val = ((Me.PrecoVendido * (1 + (Me.PercentualServico / 100))) * Me.QuantidadeVendida)
                Else
                    val = (Me.PrecoVendido * Me.QuantidadeVendida)
                End If
                Return val
            End Get
        End Property
        <IgnorarPropriedade> Public ReadOnly Property ValorSubTotalItem() As Double
            Get
                ' Price times quantity with no service charge, so when Cobrar10 is set this plus
                ' ValorServico equals ValorItem (40 + 4 = 44 in the same example).
                Return (Me.PrecoVendido * Me.QuantidadeVendida)
            End Get
        End Property
        <IgnorarPropriedade> Public ReadOnly Property ValorServico() As Double
            Get
                Dim val As Double
                ' Only the service share: 20 × 0.10 × 2 = 4 with the figures above; it is zero
                ' whenever Cobrar10 is off, whatever PercentualServico holds.
                If Cobrar10 Then
                    val = ((Me.PrecoVendido * (Me.PercentualServico / 100)) * Me.QuantidadeVendida)
                Else
                    val = 0
                End If
                Return val
            End Get
        End Property
        <IgnorarPropriedade> Public ReadOnly Property TempoProducao() As Long
            Get
                ' Counts minutes from DataHoraRegistro to DataHoraPronto, not to the V29
                ' datahora_pronto; when Pronto is False the result is 0 even if both dates are
                ' filled, and a DataHoraPronto earlier than registration gives a negative count.
                If Me.Pronto = True Then
                    Return DateDiff(DateInterval.Minute, Me.DataHoraRegistro, Me.DataHoraPronto)
                Else
                    Return 0
                End If
            End Get
        End Property

        <IgnorarPropriedade> Public Property Mercadoria As Mercadoria Implements IMesaDeliveryItem.Mercadoria

        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.V23)> Public Property tipo_faturamento As Integer
        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.V24), RetirarDaInstrucaoSqlSeNulo> Public Property DataHoraImpressao As Date
        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.V27)> Public Property lancamento_guid As String
        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.V27)> Public Property lancamento_origem As String
        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.V27)> Public Property lancamento_confirmado As Boolean
        ''' <summary>
        ''' ValorItem and ValorServico divide this value by 100, so 12.5 means a 12.5 percent
        ''' charge; the starting value is set again on every new instance.
        ''' </summary>
        <IgnorarPropriedade>
        Public Property PercentualServico As Double = 10.0 ' Percentual de serviço do item (defato 10%)

#Region " V29 "
        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.V29)> Public Property datahora_preparo As Date ' data hora do inicial do preparo (quando comanda é impresso)
        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.V29)> Public Property datahora_pronto As Date ' data hora do item pronto para posterior entrega
        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.V29)> Public Property datahora_entregue As Date ' data hora do item entregue
        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.V29)> Public Property pedido_item_status As String ' status do item
        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.V29)> Public Property pedido_datahora_cancelamento_cozinha As Date
        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.V29)> Public Property pedido_usuario_cancelamento_cozinha As String
        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.V29)> Public Property pedido_cancelamento_cozinha As Boolean ' Marcação de item retornado da cozinha por problema
        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.V29)> Public Property pedido_prioridade As Integer
        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.V29)> Public Property pedido_sequencia As Integer
#End Region

        ''' <summary>
        ''' The item is serialized to an in-memory stream and read back, so the add-on and side-dish
        ''' lists and the Mercadoria come back as new objects and edits to the copy leave the
        ''' original untouched; every object reachable through the fields must be serializable or
        ''' Serialize throws.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Using buffer As New IO.MemoryStream
                Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                formatter.Serialize(buffer, Me)
                ' Rewinding is needed because Serialize leaves the position at the end of the
                ' written data, where Deserialize would find nothing to read.
                buffer.Position = 0
                Return CType(formatter.Deserialize(buffer), MesaItem)
            End Using
        End Function
    End Class

    Public Class MesaItemComparer : Implements System.Collections.Generic.IEqualityComparer(Of MesaItem)

        Public Overloads Function Equals(x As MesaItem, y As MesaItem) As Boolean Implements System.Collections.Generic.IEqualityComparer(Of MesaItem).Equals
            ' x must not be Nothing, because its own Equals is called first; a match there returns
            ' True without looking at any fields.
            If x.Equals(y) Then
                Return True
            Else
                ' The fields are checked only when that first test fails, and this includes the
                ' obsolete MesaNumero. Fields such as Observacao, QuantidadeCancelada and the
                ' cancellation details are not compared, so two items that differ only there count
                ' as equal.
                If x.ID = y.ID AndAlso x.AtendenteItem = y.AtendenteItem AndAlso x.AtendenteItemNome = y.AtendenteItemNome AndAlso
                    x.Cancelado = y.Cancelado AndAlso x.CodigoMercadoria = y.CodigoMercadoria AndAlso x.DataHoraRegistro = y.DataHoraRegistro AndAlso
                    x.Descricao = y.Descricao AndAlso x.GUIDItem = y.GUIDItem AndAlso x.MesaNumero = y.MesaNumero AndAlso x.NumeroMesaOrigem = y.NumeroMesaOrigem AndAlso
                    x.Selecionado = y.Selecionado AndAlso x.PrecoVendido = y.PrecoVendido AndAlso x.QuantidadeVendida = y.QuantidadeVendida Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Function


        Public Overloads Function GetHashCode(obj As MesaItem) As Integer Implements System.Collections.Generic.IEqualityComparer(Of MesaItem).GetHashCode
            ' Nothing converts to 0 for Integer, so every item gets the same hash; in a HashSet or
            ' a Distinct call all items share one bucket and matching falls entirely to Equals.
            Return Nothing
        End Function

    End Class

    Public Class MesaItemIDComparer : Implements System.Collections.Generic.IEqualityComparer(Of MesaItem)

        ''' <summary>
        ''' x must not be Nothing for the same reason as in MesaItemComparer.
        ''' </summary>
        Public Overloads Function Equals(x As MesaItem, y As MesaItem) As Boolean Implements System.Collections.Generic.IEqualityComparer(Of MesaItem).Equals
            If x.Equals(y) Then
                Return True
            Else
                ' Same ID and same GUIDItem are enough, so two items with those values equal count
                ' as one even if their price, quantity or cancellation state differ.
                If x.ID = y.ID AndAlso x.GUIDItem = y.GUIDItem Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Function


        Public Overloads Function GetHashCode(obj As MesaItem) As Integer Implements System.Collections.Generic.IEqualityComparer(Of MesaItem).GetHashCode
            ' Returns the same constant 0 as MesaItemComparer, so only Equals tells items apart.
            Return Nothing
        End Function

    End Class

End Namespace
