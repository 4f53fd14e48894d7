' Holds one order record and its list of MesaItem lines, along with totals, a status and counters
' that are worked out from those lines each time they are read. Attributes on the properties mark
' which ones are skipped on insert or update, and which database version adds each column.
' ValorTotal, DescontoValor and ValorTotalServico each add up the items that are not cancelled,
' with different filters and rounding. Status reads item notifications, Lacrar and the idle time.
' Reading ValorTotal can also change MesaFechada and DataHoraAbertura. Clone makes a deep copy by
' binary serialization.
Imports System.ComponentModel
Imports Mireria.Configuracao
Imports Mireria.DataManager.Versionamento
Imports Mireria.DataManager.Helper

Namespace Modelo

    <Serializable, BaseRestaurante()>
    Public Class Mesa
        Inherits ModeloBase
        Implements ICloneable

        ''' <summary>
        ''' Itens starts as an empty list so that PossuiNotificacao, ValorTotalSelecionado,
        ''' RecebeuTransferencia and Volumes, which read Itens without a Nothing check, work on a
        ''' new instance. SetItens can still set it to Nothing.
        ''' </summary>
        Public Sub New()
            Itens = New List(Of MesaItem)()
        End Sub

        Public Property IDAuxiliar As Integer
        Public Property Lacrar As Boolean
        Public Property NaoCobrar10 As Boolean

#Region "Ignorar atualizacao ao inserir"

        <IgnorarPropriedade>
        Public Property DataHoraAberturaString As String

        <IgnorarPropriedade>
        Public Property Itens As List(Of MesaItem)

        <IgnorarPropriedade>
        Public Property Selecionado As Boolean

#End Region

        Public Property CPFCliente As String
        Public Property MesaFechada As Boolean

#Region "Ignorar Propriedade"

        <IgnorarNaAtualizacao>
        <IgnorarAoInserir>
        Public Property DataHoraAbertura As Date
        Dim mDataHoraAbertura As Date
        Public Property COOGerencial As String
        Public Property CERGerencial As String

#End Region

        Public Property CodigoCliente As Long
        Public Property NomeCliente As String
        Public Property DadosEntrega As String
        Public Property NumeroAgrupamento As Short
        Public Property TeleEntrega As Boolean
        Public Property Desconto As Decimal
        Public Property NomeAtendimento As String
        Public Property CodigoAtendimento As String
        Public Property DataHoraUltimoItem As Date
        Public Property NumeroComanda As String
        Public Property CodigoIndicador As Integer
        Public Property NomeIndicador As String
        Public Property PontoDeReferencia As String
        Public Property Delivery As Boolean
        Public Property CodigoEntregador As Integer
        Public Property PedidoPronto As Boolean
        Public Property ClienteVemRetirar As Boolean
        Public Property DataPreparacaoPedido As Date
        Public Property ImpressoConferencia As Boolean
        Public Property FechamentoTipoPagamento As Short
        Public Property FechamentoValorPago As Decimal
        Public Property QtdComandas As Short

        Private _tipoPrecoVenda As String

        ''' <summary>
        ''' DefaultValue is metadata only, so _tipoPrecoVenda starts as Nothing unless some caller
        ''' applies that default.
        ''' </summary>
        <DefaultValue("PADRAO")>
        <VersaoBancoDados(VersaoBanco.V14)>
        Public Property TipoPrecoVenda As String
            Get
                Return _tipoPrecoVenda
            End Get
            Set(value As String)
                _tipoPrecoVenda = value
            End Set
        End Property

        Public Property QtdPessoas As Short

        <IgnorarPropriedade()>
        Public Property COOCupomFiscal As String

        Public Property SolicitadoConferencia As Boolean
        Public Property SolicitadoConferenciaAtendenteID As Long

        <VersaoBancoDados(VersaoBanco.V7)>
        Public Property NumeroNFCe As Long

        <VersaoBancoDados(VersaoBanco.V19)>
        Public Property CatracaBloqueada As Boolean

        <VersaoBancoDados(VersaoBanco.V24)>
        <Description("obs_pedido")>
        Public Property ObsPedido As String

        <VersaoBancoDados(VersaoBanco.V26)>
        <Description("pedido_confirmado")>
        Public Property PedidoConfirmado As Boolean
        <VersaoBancoDados(VersaoBanco.V26)>
        <Description("pedido_origem")>
        Public Property PedidoOrigemString As String

        <IgnorarPropriedade>
        <VersaoBancoDados(VersaoBanco.V26)>
        Public ReadOnly Property PedidoOrigem As Configuracao.Enuns.Origem_Pedido
            Get
                ' The value is parsed again from PedidoOrigemString on every read, so set the
                ' string to change the origin.
                Return Helper.Enumeradores.GetEnumByDescription(Of Configuracao.Enuns.Origem_Pedido)(PedidoOrigemString)
            End Get
        End Property

        <IgnorarPropriedade>
        <VersaoBancoDados(VersaoBanco.V26)>
        Public ReadOnly Property PossuiNotificacao As Boolean
            Get
                ' True when at least one item came from "ta_no_menu" and has not yet been
                ' confirmed. Both conditions are evaluated because And does not short-circuit.
                Return Itens.Where(Function(i) i.lancamento_origem = "ta_no_menu" And i.lancamento_confirmado = False).Any
            End Get
        End Property

        <IgnorarPropriedade>
        <VersaoBancoDados(VersaoBanco.V26)>
        Public ReadOnly Property Status As Configuracao.Enuns.Status_Mesa
            Get
                ' The order of checks sets priority: a sealed table with an unconfirmed menu item
                ' reports Incomum, not Lacrada.
                If PossuiNotificacao Then Return Configuracao.Enuns.Status_Mesa.Incomum
                If Lacrar Then Return Configuracao.Enuns.Status_Mesa.Lacrada
                ' For example, with Modulos_MesaOciosa at 30 and the last item added 45 minutes
                ' ago, the table reports Ociosa.
                If TempoDoUltimoPedido() > MireriaConfig.Modulos_MesaOciosa Then Return Configuracao.Enuns.Status_Mesa.Ociosa
                Return Configuracao.Enuns.Status_Mesa.Livre
            End Get
        End Property

        <IgnorarPropriedade>
        Public ReadOnly Property ValorTotal As Decimal
            Get
                Dim total As Decimal = 0
                If Me.Itens IsNot Nothing Then
                    For Each item As MesaItem In (From i In Me.Itens Where i.Cancelado = False Select i)
                        ' When TipoCalculoItem is 1, each item is rounded to 2 places before it is
                        ' added, using Math.Round's default to-even rule. Two items of 1.005 then
                        ' give 2.00, while summing the raw values gives 2.01.
                        If MireriaConfig.TipoCalculoItem = 1 Then
                            total += Math.Round(item.ValorItem, 2)
                        Else
                            total += item.ValorItem
                        End If
                    Next

                    ' Any positive total clears MesaFechada, and if the table was closed it also
                    ' resets DataHoraAbertura to now. Merely reading ValorTotal therefore reopens
                    ' the table.
                    If total > 0 Then
                        If Me.MesaFechada Then
                            Me.DataHoraAbertura = Date.Now
                        End If
                        Me.MesaFechada = False
                    End If
                End If

                ' Desconto is a percentage of the whole sum, so a total of 200 with Desconto 10
                ' returns 180. The result itself is not rounded.
                Return total * (1 - Me.Desconto / 100)
            End Get
        End Property

        <IgnorarPropriedade>
        Public ReadOnly Property DescontoValor As Decimal
            Get
                Dim total As Decimal = 0, desValor As Decimal

                If Me.Itens IsNot Nothing Then
                    ' Unlike ValorTotal, this sum leaves out items marked SemDescontoConvenio and
                    ' never rounds per item.
                    For Each item As MesaItem In (From i In Me.Itens Where i.Cancelado = False And i.SemDescontoConvenio = False Select i)
                        total += item.ValorItem
                    Next
                End If

                ' Items of 100 and 50, where the 50 is marked SemDescontoConvenio, with Desconto
                ' 10 and a promotion of 5, give 10 + 5 = 15. With Desconto 0 only the promotion
                ' value is returned.
                If Me.Desconto = 0 Then desValor = Me.DescontoValorPromocao Else desValor = (total * (Me.Desconto / 100)) + Me.DescontoValorPromocao
                Return desValor
            End Get
        End Property

        Public Property DescontoValorPromocao As Decimal

        <IgnorarPropriedade>
        Public ReadOnly Property ValorTotalServico As Decimal
            Get
                Dim total As Decimal = 0
                If Me.Itens IsNot Nothing Then
                    For Each item As MesaItem In (From i In Me.Itens Where i.Cancelado = False Select i)
                        ' The service sum ignores Desconto and the rounding mode, and counts only
                        ' items that are not cancelled.
                        total += item.ValorServico
                    Next
                End If
                Return total
            End Get
        End Property

        Public Sub SetItens(ByVal mItens As List(Of MesaItem))
            Me.Itens = mItens
        End Sub

        ''' <summary>
        ''' Only the comanda number, the attendance code and name, and the item list are taken over.
        ''' Itens ends up as the same list object as the source's, so changes through either Mesa
        ''' affect both.
        ''' </summary>
        Public Sub SetMesa(ByVal mesa As Mesa)
            Me.NumeroComanda = mesa.NumeroComanda
            Me.CodigoAtendimento = mesa.CodigoAtendimento
            Me.NomeAtendimento = mesa.NomeAtendimento
            Me.SetItens(mesa.Itens)
        End Sub

        Public Function TempoDoUltimoPedido() As Integer
            Dim dataHora As Date
            Try
                dataHora = Me.DataHoraUltimoItem
                ' The fractional minutes are converted to Integer on return, and any exception
                ' yields 0 minutes.
                Return (Now - dataHora).TotalMinutes
            Catch ex As Exception
                Return 0
            End Try
        End Function

        Public Function ValorTotalSelecionado() As Decimal
            ' This has no Cancelado filter and no discount: it is the raw sum of ValorItem over
            ' the selected items.
            Return Me.Itens.Where(Function(i) i.Selecionado = True).Select(Function(i) i.ValorItem).Sum
        End Function

        Public Function RecebeuTransferencia() As Boolean
            ' A single item with a nonzero NumeroMesaOrigem is enough to return True.
            Dim recebeu As Short = Me.Itens.Where(Function(i) i.NumeroMesaOrigem <> 0).Select(Function(i) i).Count
            If recebeu > 0 Then Return True Else Return False
        End Function

        Public Function Volumes() As Decimal
            ' Adds up QuantidadeVendida of the items that are not cancelled, so fractional
            ' quantities count as they are.
            Return Me.Itens.Where(Function(i) i.Cancelado = False).Select(Function(i) i.QuantidadeVendida).Sum
        End Function

        Public Function TemCliente() As Boolean
            If Me.CodigoCliente <> 0 Then Return True Else Return False
        End Function

        Private Function IsOnSelection(ByVal id As String, ByVal lista As List(Of String)) As Boolean
            Dim encontrado As Boolean
            ' Exact, case-sensitive comparison that stops at the first match. An empty list
            ' returns False.
            For Each selecionado As String In lista
                If id = selecionado Then encontrado = True : Exit For
            Next
            Return encontrado
        End Function

        Public Function Clone() As Object Implements ICloneable.Clone
            Using ms As New IO.MemoryStream
                Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                ' Serializing and reading back copies the whole object graph, including every
                ' MesaItem, so every type reachable from Mesa must be serializable.
                bf.Serialize(ms, Me)
                ' The stream has to be rewound after writing, otherwise Deserialize would start
                ' reading at the end.
                ms.Position = 0
                Return CType(bf.Deserialize(ms), Mesa)
            End Using
        End Function


    End Class


End Namespace
