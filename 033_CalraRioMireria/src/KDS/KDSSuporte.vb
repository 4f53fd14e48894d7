Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports Mireria.Configuracao
Imports Newtonsoft.Json

' The kitchen display's support layer: its view models, status rules, colours and the service that
' reads the kitchen's orders from the table items (mesaitem, V29 columns) and writes their status back.

Namespace KDS.Utils.Enums

    ''' <summary>The state of a KDS order or item; an item stores it by name in mesaitem.pedido_item_status.</summary>
    Public Enum Status
        EmEspera
        EmPreparo
        Pronto
        Entregue
        Cancelado
        Atrasado
        Prioridade
    End Enum

    Public Enum Ordenacao
        Padrao
        Atrasados
        MaiorTempo
        Priorizados
    End Enum

    ''' <summary>Which orders the panel lists: the pending ones (the default), the delivered or the cancelled.</summary>
    Public Enum Filtro
        Pendentes
        Entregues
        Cancelados
    End Enum

End Namespace

Namespace KDS.Utils

    Public NotInheritable Class Util

        Public Shared Function GetStatusColor(status As Enums.Status) As Color
            Select Case status
                Case Enums.Status.EmPreparo : Return Constants.COR_LARANJA
                Case Enums.Status.Pronto : Return Constants.COR_VERDE
                Case Enums.Status.Entregue : Return Constants.COR_AZUL
                Case Enums.Status.Cancelado : Return Constants.COR_VERMELHA
                Case Enums.Status.Atrasado : Return Constants.COR_AMARELA
                Case Enums.Status.Prioridade : Return Constants.COR_ROXO
                Case Else : Return Constants.COR_CINZA_CLARO
            End Select
        End Function

        ''' <summary>90 gives "01:30".</summary>
        Public Shared Function ConvertMinutesToHoursAndMinutes(minutos As Integer) As String
            If minutos < 0 Then minutos = 0
            Return String.Format("{0:00}:{1:00}", minutos \ 60, minutos Mod 60)
        End Function

        ''' <summary>The new-order beep (the program's sound file is not among its resources: the system's alert sound).</summary>
        Public Shared Sub PlayAudioPedidoNovo()
            Try
                System.Media.SystemSounds.Exclamation.Play()
            Catch
            End Try
        End Sub

        Public Shared Sub StopAudioPedido()
        End Sub

    End Class

End Namespace

Namespace KDS

    Public NotInheritable Class Constants
        Public Shared ReadOnly COR_VERDE As Color = Color.FromArgb(46, 160, 67)
        Public Shared ReadOnly COR_VERMELHA As Color = Color.FromArgb(200, 40, 40)
        Public Shared ReadOnly COR_AZUL As Color = Color.FromArgb(30, 100, 200)
        Public Shared ReadOnly COR_ROXO As Color = Color.FromArgb(120, 60, 170)
        Public Shared ReadOnly COR_LARANJA As Color = Color.FromArgb(240, 130, 30)
        Public Shared ReadOnly COR_AMARELA As Color = Color.FromArgb(250, 210, 40)
        Public Shared ReadOnly COR_CINZA_ESCURO As Color = Color.FromArgb(80, 80, 80)
        Public Shared ReadOnly COR_CINZA_CLARO As Color = Color.FromArgb(200, 200, 200)
        Public Shared ReadOnly COR_BRANCA As Color = Color.White
        Public Shared ReadOnly COR_SELECIONADO As Color = Color.FromArgb(0, 170, 255)
        Public Shared ReadOnly COR_ITEM_FUNDO_ESCURO As Color = Color.FromArgb(225, 225, 225)
        Public Shared ReadOnly COR_ITEM_FUNDO_CLARO As Color = Color.FromArgb(245, 245, 245)
        Public Const ACAO_CONFIRMAR As String = "CONFIRMAR"
        Public Const ACAO_DESFAZER As String = "DESFAZER"
    End Class

    ''' <summary>
    ''' Reads the kitchen's orders from the table items: one order per launch (lancamento_guid), in the
    ''' sectors whose KDS panel this terminal shows (KDS_PainelKDS; none chosen shows every sector), and
    ''' stores each item's kitchen status in its V29 columns.
    ''' </summary>
    Public NotInheritable Class Service

        Public Const TITULO As String = "KDS"
        Public Const DESCRICAO As String = "Painel de Pedidos da Cozinha"

        Public Shared Function GetVersaoBancoMesasConfig() As Integer
            Dim config = ControleFactory(Of MesaConfig).GetMesas.BuscarTodos.FirstOrDefault
            Return If(config Is Nothing, 0, config.VersaoBanco)
        End Function

        Public Shared Function CarregarPedidos() As List(Of ViewModels.KDSPedidoViewModel)
            Dim itens = ControleFactory(Of MesaItem).GetMesas.BuscarTodos
            Dim mesas = ControleFactory(Of Mesa).GetMesas.BuscarTodos.GroupBy(Function(m) m.ID).ToDictionary(Function(g) g.Key, Function(g) g.First)
            Dim paineis = PaineisSelecionados()
            Dim mercadorias As New Dictionary(Of Integer, Tuple(Of Boolean, Integer))
            Dim pedidos As New List(Of ViewModels.KDSPedidoViewModel)

            For Each grupo In itens.Where(Function(i) i.AdicionalMesaItemID = 0).
                                    GroupBy(Function(i) If(String.IsNullOrEmpty(i.lancamento_guid), "ID" & i.ID, i.lancamento_guid))
                Dim itensDoPainel = grupo.Where(Function(i) DoPainel(i.CodigoMercadoria, paineis, mercadorias)).OrderBy(Function(i) i.ID).ToList
                If itensDoPainel.Count = 0 Then Continue For
                Dim primeiro = itensDoPainel.First
                Dim mesa As Mesa = Nothing
                mesas.TryGetValue(primeiro.IDMesa, mesa)
                Dim pedido As New ViewModels.KDSPedidoViewModel With {
                    .Id = primeiro.ID,
                    .LancamentoGuid = primeiro.lancamento_guid,
                    .Sequencia = primeiro.pedido_sequencia,
                    .Mesa = primeiro.IDMesa,
                    .Comanda = If(mesa Is Nothing, Nothing, mesa.NumeroComanda),
                    .ClienteNome = If(String.IsNullOrEmpty(primeiro.BarClienteNome) AndAlso mesa IsNot Nothing, mesa.NomeCliente, primeiro.BarClienteNome),
                    .Origem = If(String.IsNullOrEmpty(primeiro.lancamento_origem), "Mesa", primeiro.lancamento_origem),
                    .Prioridade = itensDoPainel.Max(Function(i) i.pedido_prioridade),
                    .DataHoraAbertura = Abertura(itensDoPainel, mesa)}
                For Each item In itensDoPainel
                    Dim vm = ParaViewModel(item, mercadorias)
                    vm.ItemAdicionais = itens.Where(Function(a) a.AdicionalMesaItemID = item.ID).Select(Function(a) ParaViewModel(a, mercadorias)).ToList
                    vm.Pedido = pedido
                    vm.PedidoId = pedido.Id
                    pedido.Itens.Add(vm)
                Next
                pedidos.Add(pedido)
            Next
            Return pedidos.OrderBy(Function(p) p.DataHoraAbertura).ThenBy(Function(p) p.Id).ToList
        End Function

        ''' <summary>Writes the item's kitchen status and the time of its step back to its table item.</summary>
        Public Shared Sub SalvarStatus(item As ViewModels.KDSPedidoItemViewModel, status As Utils.Enums.Status)
            Dim controle = ControleFactory(Of MesaItem).GetMesas
            Dim mesaItem = controle.BuscarById(item.Id)
            If mesaItem Is Nothing Then Return
            Select Case status
                Case Utils.Enums.Status.EmPreparo
                    mesaItem.datahora_preparo = DateTime.Now
                Case Utils.Enums.Status.Pronto
                    If mesaItem.datahora_pronto = DateTime.MinValue Then mesaItem.datahora_pronto = DateTime.Now
                    mesaItem.datahora_entregue = DateTime.MinValue
                    ' The call panel reads the ready items through these two.
                    mesaItem.Pronto = True
                    mesaItem.DataHoraPronto = mesaItem.datahora_pronto
                Case Utils.Enums.Status.Entregue
                    mesaItem.datahora_entregue = DateTime.Now
            End Select
            mesaItem.pedido_item_status = status.ToString
            controle.Atualizar(mesaItem)
            item.Status = If(mesaItem.Cancelado AndAlso status <> Utils.Enums.Status.Entregue, Utils.Enums.Status.Cancelado, status)
        End Sub

        Public Shared Sub SalvarPrioridade(pedido As ViewModels.KDSPedidoViewModel, prioridade As Integer)
            Dim controle = ControleFactory(Of MesaItem).GetMesas
            For Each item In pedido.Itens
                Dim mesaItem = controle.BuscarById(item.Id)
                If mesaItem Is Nothing Then Continue For
                mesaItem.pedido_prioridade = prioridade
                controle.Atualizar(mesaItem)
            Next
            pedido.Prioridade = prioridade
        End Sub

        Public Shared Function GetMesaItens(pedido As ViewModels.KDSPedidoViewModel) As List(Of MesaItem)
            Dim controle = ControleFactory(Of MesaItem).GetMesas
            Return pedido.Itens.Select(Function(i) controle.BuscarById(i.Id)).Where(Function(i) i IsNot Nothing).ToList
        End Function

        Private Shared Function PaineisSelecionados() As List(Of String)
            Try
                Dim selecionados = JsonConvert.DeserializeObject(Of List(Of ViewModels.KDSSetoresPainelViewModel))(MireriaConfig.KDS_PainelKDS)
                If selecionados Is Nothing Then Return New List(Of String)
                Return selecionados.Where(Function(s) s.Selecionado).Select(Function(s) s.Setor).ToList
            Catch
                Return New List(Of String)
            End Try
        End Function

        ''' <summary>The product's KDS panel test and preparation time, read once per load.</summary>
        Private Shared Function DoPainel(codigo As Integer, paineis As List(Of String), cache As Dictionary(Of Integer, Tuple(Of Boolean, Integer))) As Boolean
            Return DadosMercadoria(codigo, paineis, cache).Item1
        End Function

        Private Shared Function DadosMercadoria(codigo As Integer, paineis As List(Of String), cache As Dictionary(Of Integer, Tuple(Of Boolean, Integer))) As Tuple(Of Boolean, Integer)
            Dim dados As Tuple(Of Boolean, Integer) = Nothing
            If cache.TryGetValue(codigo, dados) Then Return dados
            Dim tempo = 0
            Try
                Dim mercadoria = ControleFactory(Of Mercadoria).GetLocal.BuscarById(codigo)
                If mercadoria IsNot Nothing Then tempo = mercadoria.kds_tempo_preparo
            Catch
            End Try
            Dim mostrar = True
            If paineis IsNot Nothing AndAlso paineis.Count > 0 Then
                Dim setores = New List(Of RestauranteSetor)
                Try
                    setores = JsonConvert.DeserializeObject(Of List(Of RestauranteSetor))(MireriaConfig.BAR_SetoresImpressao)
                Catch
                End Try
                Dim ids = Bar.Impressoes.GerenciadorSetoresImpressao.GetSetor(codigo)
                mostrar = setores IsNot Nothing AndAlso setores.Any(Function(s) ids.Contains(s.ID) AndAlso paineis.Contains(s.kds_painel))
            End If
            dados = Tuple.Create(mostrar, tempo)
            cache(codigo) = dados
            Return dados
        End Function

        Private Shared Function ParaViewModel(item As MesaItem, cache As Dictionary(Of Integer, Tuple(Of Boolean, Integer))) As ViewModels.KDSPedidoItemViewModel
            Dim status = Utils.Enums.Status.EmEspera
            If Not String.IsNullOrEmpty(item.pedido_item_status) Then System.Enum.TryParse(item.pedido_item_status, status)
            If item.Cancelado AndAlso status <> Utils.Enums.Status.Entregue Then status = Utils.Enums.Status.Cancelado
            Return New ViewModels.KDSPedidoItemViewModel With {
                .Id = item.ID,
                .Descricao = item.Descricao,
                .Quantidade = item.QuantidadeVendida,
                .Atendente = item.AtendenteItemNome,
                .ObsItem = item.Observacao,
                .Status = status,
                .Cancelado = item.Cancelado,
                .CanceladoCozinha = item.pedido_cancelamento_cozinha,
                .TempoParaPreparo = If(cache.ContainsKey(item.CodigoMercadoria), cache(item.CodigoMercadoria).Item2, 0),
                .ItemAcompanhamentos = item.Acompanhamentos.Select(Function(a) New ViewModels.KDSPedidoItemViewModel With {.Descricao = a.Descricao, .Quantidade = a.Quantidade}).ToList}
        End Function

        Private Shared Function Abertura(itens As List(Of MesaItem), mesa As Mesa) As DateTime
            Dim datas = itens.Select(Function(i) i.DataHoraRegistro).Concat(itens.Select(Function(i) i.DataHoraImpressao)).Where(Function(d) d > DateTime.MinValue).ToList
            If datas.Count > 0 Then Return datas.Min
            If mesa IsNot Nothing AndAlso mesa.DataHoraAbertura > DateTime.MinValue Then Return mesa.DataHoraAbertura
            Return DateTime.Now
        End Function

    End Class

End Namespace

Namespace KDS.ViewModels

    Public Class KDSSetoresPainelViewModel
        Public Property Selecionado As Boolean
        Public Property Setor As String
    End Class

    Public Class KDSPedidoItemViewModel
        Public Property Id As Integer
        Public Property PedidoId As Integer
        Public Property PedidoOrdemInterna As Integer
        Public Property PedidoSequencia As Integer
        Public Property OrdemInterna As Integer
        Public Property Pedido As KDSPedidoViewModel
        Public Property Descricao As String
        Public Property Quantidade As Double
        Public Property Atendente As String
        Public Property ObsItem As String
        Public Property TempoParaPreparo As Integer
        Public Property Status As Utils.Enums.Status
        Public Property Cancelado As Boolean
        Public Property CanceladoCozinha As Boolean
        Public Property ItemAcompanhamentos As New List(Of KDSPedidoItemViewModel)
        Public Property ItemAdicionais As New List(Of KDSPedidoItemViewModel)
    End Class

    Public Class KDSPedidoViewModel
        Public Property Id As Integer
        Public Property LancamentoGuid As String
        Public Property OrdemInterna As Integer
        Public Property Sequencia As Integer
        Public Property Mesa As Integer
        Public Property Comanda As String
        Public Property ClienteNome As String
        Public Property Origem As String
        Public Property Observacao As String
        Public Property Prioridade As Integer
        Public Property DataHoraAbertura As DateTime
        Public Property Itens As New List(Of KDSPedidoItemViewModel)

        Public ReadOnly Property TempoDePreparoAtual As Integer
            Get
                Return CInt(Math.Floor((DateTime.Now - DataHoraAbertura).TotalMinutes))
            End Get
        End Property

        ''' <summary>
        ''' Cancelled when every item is; delivered or ready when every live item is; then priority,
        ''' late (past the longest preparation time), in preparation and waiting.
        ''' </summary>
        Public Function GetStatusPedido() As Utils.Enums.Status
            Dim vivos = Itens.Where(Function(i) Not i.Cancelado).ToList
            If vivos.Count = 0 Then Return Utils.Enums.Status.Cancelado
            If vivos.All(Function(i) i.Status = Utils.Enums.Status.Entregue) Then Return Utils.Enums.Status.Entregue
            If vivos.All(Function(i) i.Status = Utils.Enums.Status.Pronto OrElse i.Status = Utils.Enums.Status.Entregue) Then Return Utils.Enums.Status.Pronto
            If Prioridade > 0 Then Return Utils.Enums.Status.Prioridade
            Dim tempo = vivos.Max(Function(i) i.TempoParaPreparo)
            If tempo > 0 AndAlso TempoDePreparoAtual > tempo Then Return Utils.Enums.Status.Atrasado
            If vivos.Any(Function(i) i.Status <> Utils.Enums.Status.EmEspera) Then Return Utils.Enums.Status.EmPreparo
            Return Utils.Enums.Status.EmEspera
        End Function

        ''' <summary>Still in the kitchen: not delivered, nor cancelled with every cancellation confirmed.</summary>
        Public Function Pendente() As Boolean
            Dim status = GetStatusPedido()
            If status = Utils.Enums.Status.Entregue Then Return False
            If status = Utils.Enums.Status.Cancelado Then Return Itens.Any(Function(i) i.Status = Utils.Enums.Status.Cancelado AndAlso Not i.CanceladoCozinha)
            Return True
        End Function
    End Class

End Namespace
