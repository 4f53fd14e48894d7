' Converts bar tables (Mesa) into sale orders (Pedido) and moves items both ways between MesaItem
' and PedidoItem. Data-access controllers sit in shared fields and are created on first use. Some
' use the bar connection (BAR_TipoBanco, Bar location) and others the server connection
' (ServidorTipo, Desktop location). MesaToPedido first stores its options in shared fields and
' then calls CriarVenda, which builds the order and hands the items to ItensToMercadorias.
' ItensToMercadorias and the single-item converters read those shared flags, so their values
' persist between calls and also affect direct public calls made later.
Imports Mireria.Configuracao
Imports Mireria.Configuracao.MireriaConfig
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo

Namespace Util
Public Class Conversao

    ''' <summary>
    ''' Shared controller cache; each field stays Nothing until its Get function below creates it,
    ''' after which every caller in the process reuses that instance.
    ''' </summary>
    Private Shared mControleMesa As ControleMesa

    Private Shared mControleMesaItem As ControleMesaItem

    Private Shared mControleVendedor As ControleVendedor

    Private Shared mControleIndicador As ControleIndicador

    Private Shared mControleMercadoria As ControleMercadoria

    Private Shared mControleCliente As ControleCliente

    ''' <summary>
    ''' Set by each MesaToPedido call; when nonzero, CriarVenda uses this id as the seller instead
    ''' of the table's attendant.
    ''' </summary>
    Private Shared mLancamentoUsuarioId As Integer

    ''' <summary>
    ''' Lazy getter: the first call builds the controller with the bar connection string and later
    ''' calls return the cached instance.
    ''' </summary>
    Private Shared Function GetControleMesa() As ControleMesa

        If mControleMesa Is Nothing Then
            mControleMesa = New ControleMesa(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Enuns.TipoLocal.Bar))
        End If

        Return mControleMesa

    End Function

    ''' <summary>
    ''' Same lazy pattern as GetControleMesa, also on the bar connection.
    ''' </summary>
    Private Shared Function GetControleMesaItem() As ControleMesaItem

        If mControleMesaItem Is Nothing Then
            mControleMesaItem = New ControleMesaItem(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Enuns.TipoLocal.Bar))
        End If

        Return mControleMesaItem

    End Function

    ''' <summary>
    ''' Seller, indicator, merchandise and client getters use the server connection with the Desktop
    ''' location instead of the bar one.
    ''' </summary>
    Private Shared Function GetControleVendedor() As ControleVendedor

        If mControleVendedor Is Nothing Then
            mControleVendedor = New ControleVendedor(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Desktop))
        End If

        Return mControleVendedor

    End Function

    Private Shared Function GetControleIndicador() As ControleIndicador

        If mControleIndicador Is Nothing Then
            mControleIndicador = New ControleIndicador(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Desktop))
        End If

        Return mControleIndicador

    End Function

    Private Shared Function GetControleMercadoria() As ControleMercadoria

        If mControleMercadoria Is Nothing Then
            mControleMercadoria = New ControleMercadoria(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Desktop))
        End If

        Return mControleMercadoria

    End Function

    Private Shared Function GetControleCliente() As ControleCliente

        If mControleCliente Is Nothing Then
            mControleCliente = New ControleCliente(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Desktop))
        End If

        Return mControleCliente

    End Function

    ''' <summary>
    ''' The options go into shared fields rather than being passed down because ItensToMercadorias
    ''' reads AgruparItens and mSomarValorServicoNosItens directly. They keep these values after the
    ''' call returns.
    ''' </summary>
    Public Shared Function MesaToPedido(mMesa As Mesa, mEmpresa As Empresa, Optional mMensagem As String = Nothing, Optional mAgruparItens As Boolean = True, Optional somarValorServicoNosItens As Boolean = True, Optional lancamentoUsuarioId As Integer = 0) As Pedido

        AgruparItens = mAgruparItens
        mSomarValorServicoNosItens = somarValorServicoNosItens
        mLancamentoUsuarioId = lancamentoUsuarioId
        Return CriarVenda(mMesa, mEmpresa, mMensagem, AgruparItens)

    End Function

    ''' <summary>
    ''' When True, CriarVenda drops cancelled items, ItensToMercadorias merges lines through
    ''' GetItemsAgupados, and item IDs are not copied to the order.
    ''' </summary>
    Private Shared AgruparItens As Boolean

    ''' <summary>
    ''' Starts True, so service percentage is folded into item prices until a MesaToPedido call
    ''' turns it off.
    ''' </summary>
    Private Shared mSomarValorServicoNosItens As Boolean = True

    ''' <summary>
    ''' The AgruparItens parameter shadows the shared field here, so it only controls the
    ''' cancelled-item filter, while ItensToMercadorias reads the shared field. MesaToPedido passes
    ''' the same value to both, so they agree. Any exception is rethrown to the caller.
    ''' </summary>
    Private Shared Function CriarVenda(mesaTemp As Mesa, mEmpresa As Empresa, Optional msg As String = Nothing, Optional AgruparItens As Boolean = False) As Pedido
        Try
            Dim mNovoPedido As New Pedido()
            Dim mID As String

            ' A table without a client (code 0) is billed to client 1; the id is kept as a string
            ' because ClienteID and BuscarById take it that way.
            If mesaTemp.CodigoCliente <> 0 Then
                mID = CStr(mesaTemp.CodigoCliente)
            Else
                mID = CStr(1)
            End If

            mNovoPedido.TipoPrecoVenda = mesaTemp.TipoPrecoVenda
            mNovoPedido.ClienteID = mID
            mNovoPedido.Lacrar = True

            Dim Cliente As Cliente = GetControleCliente().BuscarById(mNovoPedido.ClienteID)
            mNovoPedido.Cliente = Cliente

            ' The table's delivery data replaces the registered address; otherwise a null
            ' registered address becomes an empty string.
            If mesaTemp.DadosEntrega = String.Empty Then
                mNovoPedido.Cliente.Endereco = IIf(String.IsNullOrEmpty(Cliente.Endereco), String.Empty, Cliente.Endereco)
            Else
                mNovoPedido.Cliente.Endereco = mesaTemp.DadosEntrega
            End If

            ' A CPF typed on the table wins over the registered document and is also written into
            ' the order's client record.
            If (mesaTemp.CPFCliente = String.Empty) Then
                mNovoPedido.CNPJ_CPF = Cliente.CNPJ
            Else
                mNovoPedido.CNPJ_CPF = mesaTemp.CPFCliente
                mNovoPedido.Cliente.CNPJ = mesaTemp.CPFCliente
            End If

            If (mesaTemp.NomeCliente <> String.Empty) Then
                mNovoPedido.Cliente.NomeFantasia = mesaTemp.NomeCliente
                mNovoPedido.Cliente.RazaoSocial = mesaTemp.NomeCliente
            End If

            ' With the electronic panel module on, the sale date and time come from when the table
            ' was opened; otherwise they come from now. The invoice date is always today.
            If (MireriaConfig.Modulos_PainelEletronico) Then
                mNovoPedido.DataVenda = mesaTemp.DataHoraAbertura
                mNovoPedido.HoraVenda = mesaTemp.DataHoraAbertura
            Else
                mNovoPedido.DataVenda = FormatDateTime(Date.Now, DateFormat.ShortDate)
                mNovoPedido.HoraVenda = Date.Now
            End If

            mNovoPedido.DataFatura = FormatDateTime(Date.Now, DateFormat.ShortDate)

            ' When the table is identified on the comanda, IDAuxiliar is preferred over ID and the
            ' table's own comanda number is used. Otherwise the table ID serves as both table and
            ' comanda number.
            If MireriaConfig.BAR_IdentificarMesaNaComanda Then
                mNovoPedido.Mesa = IIf(mesaTemp.IDAuxiliar = Nothing, mesaTemp.ID, mesaTemp.IDAuxiliar)
                mNovoPedido.NumeroComanda = mesaTemp.NumeroComanda
            Else
                mNovoPedido.Mesa = mesaTemp.ID
                mNovoPedido.NumeroComanda = CStr(mesaTemp.ID)
            End If


            mNovoPedido.CodigoIndicador = mesaTemp.CodigoIndicador
            mNovoPedido.EntregadorCodigo = mesaTemp.CodigoEntregador
            mNovoPedido.BarNomeCliente = mesaTemp.NomeCliente

            ' Commission is looked up only for a positive indicator code, so code 0 leaves
            ' ComissaoIndicador at its default.
            If mNovoPedido.CodigoIndicador > 0 Then
                mNovoPedido.ComissaoIndicador = GetControleIndicador().BuscarById(mNovoPedido.CodigoIndicador).PercentualComissao
            End If

            ' The word used in the message follows the search-by-comanda setting. A COO that is
            ' empty or "0" means no conference was printed.
            Dim tipoPesquisa As String = IIf(MireriaConfig.Vendas_PesquisarPorComanda, "Comanda", "Mesa")

            If mesaTemp.COOGerencial = String.Empty Or mesaTemp.COOGerencial = "0" Then
                mNovoPedido.Mensagem = Trim(String.Format("Consumo da {1} {0} - SEM EMISSAO DE CONFERENCIA DE MESA", mesaTemp.ID, tipoPesquisa))
            Else
                mNovoPedido.Mensagem = "ECF: " & MireriaConfig.PAF_ECF_NumeroSequencial() & String.Format(" - Conferencia de {0} - CER nro. ", tipoPesquisa) & mesaTemp.CERGerencial & " - COO nro. " & mesaTemp.COOGerencial
            End If

            Dim c As Integer = 0

            ' Collects the distinct positive origin-table numbers of transferred items. For
            ' example, origins 3, 0, 5, 3 with msg Nothing yield "3, 5", which is appended as " -
            ' 3, 5".
            Dim mDestino As IEnumerable(Of Integer) = mesaTemp.Itens.Where(Function(f) f.NumeroMesaOrigem > 0).Select(Function(item) item.NumeroMesaOrigem).Distinct()

            For Each d As String In mDestino
                msg += d & IIf(c + 1 = mDestino.Count, "", ", ")
                c += 1
            Next

            If Not String.IsNullOrEmpty(msg) Then mNovoPedido.Mensagem &= " - " & msg

            ' The seller is the launching user when one was given, else the table's attendant. An
            ' id that finds no seller aborts the sale. The attendant's name appears in the error
            ' only when the id came from the table.
            Dim vendedorCodigo As Integer = mLancamentoUsuarioId

            If vendedorCodigo = 0 Then
                vendedorCodigo = mesaTemp.CodigoAtendimento
            End If

            If vendedorCodigo <> 0 Then

                Dim vendedor As Vendedor = GetControleVendedor().BuscarById(vendedorCodigo)

                If vendedor IsNot Nothing Then
                    mNovoPedido.Vendedor = vendedor
                    mNovoPedido.LancamentoUsuario = vendedor.Nome
                    mNovoPedido.LancamentoDataHora = Date.Now
                Else
                    Throw New Exception(String.Format("O atendente {0} de id {1} foi desativado ou não exite, favor, verifique o cadastro ou troque o atendente da mesa.", IIf(vendedorCodigo = mesaTemp.CodigoAtendimento, mesaTemp.NomeAtendimento, String.Empty), vendedorCodigo))
                End If

            End If

            ' Reads the Vendedor set above; the store-origin choice further down reads it as well.
            mNovoPedido.VendedorID = mNovoPedido.Vendedor.ID
            mNovoPedido.VendaGeradaPelaMesa = True

            mNovoPedido.Pagamentos = New List(Of Pagamento)()

            ' Grouping drops cancelled lines before merging. Without grouping, every line goes
            ' through and keeps its Cancelado flag.
            Dim listaItens As List(Of MesaItem)
            If AgruparItens Then
                listaItens = (From f In mesaTemp.Itens Where f.Cancelado = False).ToList()
            Else
                listaItens = mesaTemp.Itens
            End If

            ' ItensToMercadorias decides grouping from the shared AgruparItens field, not from
            ' this method's parameter.
            mNovoPedido.Itens = ItensToMercadorias(listaItens)

            ' Stamps every order item with the table's comanda number, ID and auxiliary ID,
            ' overwriting the per-item values set during conversion.
            mNovoPedido.Itens.ForEach(Sub(a)
                                          a.NumeroChamada = mesaTemp.NumeroComanda
                                          a.IDMesa = mesaTemp.ID
                                          a.IDMesaAuxiliar = mesaTemp.IDAuxiliar
                                      End Sub)

            ' The product total is quantity times Preco, which may already include the service
            ' percentage. A discount of 5 on a total of 50 gives DescontoPercentual 10.
            Dim mTotalProdutos As Double

            For Each i As PedidoItem In mNovoPedido.Itens
                mTotalProdutos += Convert.ToDouble(i.Quantidade * i.Preco)
            Next

            mNovoPedido.TeleEntrega = mesaTemp.Delivery
            mNovoPedido.DescontoValor = mesaTemp.DescontoValor

            ' A zero total leaves DescontoPercentual unset instead of dividing by zero.
            If (mTotalProdutos > 0) Then
                mNovoPedido.DescontoPercentual = CDec(Convert.ToDouble(mNovoPedido.DescontoValor) / mTotalProdutos * 100)
            End If

            mNovoPedido.QtdComandas = mesaTemp.QtdComandas
            mNovoPedido.QtdPessoas = mesaTemp.QtdPessoas

            ' The seller's store is used when set; otherwise the company name.
            If (mNovoPedido.Vendedor.Loja Is Nothing) Then
                mNovoPedido.LojaOrigem = mEmpresa.Nome
            Else
                mNovoPedido.LojaOrigem = mNovoPedido.Vendedor.Loja
            End If

            ' Fixed markers for every table-generated order: bar flag, restaurant layout and
            ' own-delivery integration.
            mNovoPedido.Bar = True
            mNovoPedido.ObservacoesContribuinte = New Dictionary(Of String, String)
            mNovoPedido.ObservacoesContribuinte.Add("Layout", "Restaurante")

            mNovoPedido.IntegracaoDelivery = "Delivery Proprio"

            Return mNovoPedido

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds two queries over the same list. Lines with NaoAgrupar False are grouped by every
    ''' descriptive field, with quantity, value and production time summed. StrGuidItem is constant
    ''' empty there, so item GUIDs never split a group: two lines of one product at 8.00 with
    ''' quantities 1 and 2 become one line of 3. Lines with NaoAgrupar True also use quantity,
    ''' value, time and their GUID as keys, so each stays its own row. The Union result is anonymous
    ''' rows typed as Object, read late-bound by ItensToMercadorias.
    ''' </summary>
    Private Shared Function GetItemsAgupados(ByVal mListaItens As List(Of MesaItem)) As Object
        Try
            Dim itens = From item In mListaItens Where item.NaoAgrupar = False _
                        Group item By item.CodigoPesquisa, item.Acompanhamentos, item.IDAuxiliar, item.NumeroMesaOrigem, item.CodigoMercadoria, item.Descricao, item.PrecoVendido, item.IDMesa, item.Cancelado, item.Cobrar10, item.AtendenteItem, item.AtendenteItemNome, item.Remover, item.Couvert, item.tipo_faturamento, StrGuidItem = String.Empty, item.PercentualServico Into queryAgrupada = Group _
                        Select CodigoPesquisa, Acompanhamentos, IDAuxiliar, NumeroMesaOrigem, CodigoMercadoria, Descricao, PrecoVendido, IDMesa, Cancelado, Cobrar10, AtendenteItem, AtendenteItemNome, Remover, Couvert, tipo_faturamento, StrGuidItem, PercentualServico,
                        QuantidadeVendida = queryAgrupada.Sum(Function(f) f.QuantidadeVendida), ValorItem = queryAgrupada.Sum(Function(f) f.ValorItem), TempoProducao = queryAgrupada.Sum(Function(f) f.TempoProducao)

            Dim itensnaoAgrupado = From item In mListaItens Where item.NaoAgrupar = True _
                                   Group item By item.CodigoPesquisa, item.Acompanhamentos, item.IDAuxiliar, item.NumeroMesaOrigem, item.CodigoMercadoria, item.Descricao, item.PrecoVendido, item.IDMesa, item.Cancelado, item.Cobrar10, item.AtendenteItem, item.AtendenteItemNome, item.Remover, item.Couvert, item.QuantidadeVendida, item.ValorItem, item.TempoProducao, item.tipo_faturamento, StrGuidItem = item.GUIDItem, item.PercentualServico Into queryAgrupada = Group _
                                   Select CodigoPesquisa, Acompanhamentos, IDAuxiliar, NumeroMesaOrigem, CodigoMercadoria, Descricao, PrecoVendido, IDMesa, Cancelado, Cobrar10, AtendenteItem, AtendenteItemNome, Remover, Couvert, tipo_faturamento, StrGuidItem, PercentualServico,
                                   QuantidadeVendida, ValorItem, TempoProducao

            Return itens.Union(itensnaoAgrupado)

        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' listaItens is untyped, so member access in the loop is late-bound. That lets the same loop
    ''' read either MesaItem objects or the anonymous grouped rows. Items flagged Remover are
    ''' skipped, and each remaining row costs one merchandise lookup.
    ''' </summary>
    Public Shared Function ItensToMercadorias(listaMesaItens As List(Of MesaItem), Optional listaComandas As List(Of String) = Nothing) As List(Of PedidoItem)

        Dim pItem As New PedidoItem
        Dim listaPItems As New List(Of PedidoItem)
        Dim mercadoria As Mercadoria
        Dim listTempMesaItem As New List(Of MesaItem)

        Dim listaItens
        If AgruparItens Then
            listaItens = GetItemsAgupados(listaMesaItens)
        Else

            listaItens = listaMesaItens
        End If

        For Each item In listaItens
            If Not item.Remover Then
                mercadoria = GetControleMercadoria().BuscarById(item.CodigoMercadoria)

                pItem = New PedidoItem
                pItem.Mercadoria = mercadoria

                ' With service folded in, a charged item priced 20 with PercentualServico 10 gets
                ' Preco 22 while PrecoBruto keeps 20. Uncharged items, or a disabled 10% module,
                ' use a factor of 1.
                If mSomarValorServicoNosItens Then
                    pItem.Preco = item.PrecoVendido * IIf(item.Cobrar10 = False Or MireriaConfig.Modulos_HabilitarBar10PorCento = False, 1D, (1 + item.PercentualServico / 100))
                Else
                    pItem.Preco = item.PrecoVendido
                End If

                pItem.PrecoBruto = item.PrecoVendido
                pItem.Quantidade = item.QuantidadeVendida
                pItem.Cancelado = item.cancelado
                pItem.Bar = True
                pItem.ChaveSMobileItem = System.Guid.NewGuid().ToString()
                pItem.TempoProducao = item.TempoProducao
                pItem.TemPromocao = mercadoria.EmPromocao(Nothing)
                pItem.DataHoraDigitacao = FormatDateTime(Date.Now, DateFormat.GeneralDate)
                pItem.AtendenteItemID = item.AtendenteItem
                pItem.AtendenteItemNome = GetAtentendeItemNome(item.AtendenteItem)
                pItem.tipo_faturamento = item.tipo_faturamento

                ' Only ungrouped rows carry an ID member; the anonymous grouped rows have none, so
                ' the ID is read only in that mode.
                If (Not AgruparItens) Then
                    pItem.ID = item.ID
                End If

                ' Items in the ACOMPANHAMENTO group are shown under SELECIONE; this changes the
                ' Mercadoria object returned by the lookup.
                If pItem.Mercadoria.Grupo = "ACOMPANHAMENTO" Then
                    pItem.Mercadoria.Grupo = "SELECIONE"
                End If

                ' The service fee applies only when the item asks for it, the bar 10% module is on
                ' and the quantity is nonzero. Items that carry the fee are also excluded from
                ' item discount or surcharge.
                If item.Cobrar10 = False Or MireriaConfig.Modulos_HabilitarBar10PorCento = False Then
                    pItem.CobrarTaxaServico = False

                ElseIf item.QuantidadeVendida = 0 Then
                    pItem.CobrarTaxaServico = False
                Else
                    pItem.CobrarTaxaServico = item.Cobrar10
                End If

                pItem.IgnorarDescontoAcrescimoItem = pItem.CobrarTaxaServico

                ' Side items are copied into a fresh list only when there is at least one, so an
                ' empty list leaves Acompanhamentos untouched.
                If (item.Acompanhamentos IsNot Nothing) Then
                    If item.Acompanhamentos.count > 0 Then
                        pItem.Acompanhamentos = New List(Of MesaItemAcomp)
                        pItem.Acompanhamentos.AddRange(item.Acompanhamentos)
                    End If
                End If

                pItem.Cancelado = item.Cancelado
                pItem.IDMesa = item.IDMesa
                pItem.IDMesaAuxiliar = item.IDAuxiliar
                pItem.Situacao = mercadoria.AliquotaCodigo
                ' The merchandise code is replaced by the item's search code, which depends on the
                ' configured search type.
                pItem.Mercadoria.Codigo = item.CodigoPesquisa

                listaPItems.Add(pItem)
            End If
        Next

        Return listaPItems

    End Function

    ''' <summary>
    ''' Looks the attendant up through the local Vendedor controller and returns an empty string
    ''' when none is found.
    ''' </summary>
    Private Shared Function GetAtentendeItemNome(AtentendenteId As Integer) As String

        Dim atendente = ControleFactory(Of Vendedor).GetLocal().BuscarById(AtentendenteId)

        If atendente IsNot Nothing Then
            Return atendente.Nome
        End If

        Return String.Empty

    End Function

    ''' <summary>
    ''' Reverse conversion: cancelled order items are skipped. Every item produced by one call
    ''' shares the same lancamento_guid, which ties them to a single launch.
    ''' </summary>
    Public Shared Function MercadoriasToItens(listaPedidoItens As List(Of PedidoItem), Optional ByVal tratarTaxaServico As Boolean = True) As List(Of MesaItem)

        Dim mMesaItem As New MesaItem
        Dim listaItens As New List(Of MesaItem)
        Dim mercadoria As Mercadoria
        Dim listapitens As New List(Of PedidoItem)
        Dim lancamentoGuid = Guid.NewGuid()

        Dim strLancamentoGuid = lancamentoGuid.ToString()


        For Each pedidoItem In listaPedidoItens
            If pedidoItem.Cancelado = False Then
                mercadoria = pedidoItem.Mercadoria
                mMesaItem = New MesaItem

                ' Preco is copied as-is, so any service percentage already folded into it stays in
                ' PrecoVendido.
                mMesaItem.PrecoVendido = Convert.ToDouble(pedidoItem.Preco)
                mMesaItem.QuantidadeVendida = Convert.ToDouble(pedidoItem.Quantidade)
                mMesaItem.Cancelado = pedidoItem.Cancelado
                mMesaItem.DataHoraRegistro = pedidoItem.DataHoraDigitacao
                mMesaItem.AtendenteItem = pedidoItem.AtendenteItemID
                mMesaItem.AtendenteItemNome = pedidoItem.AtendenteItemNome
                mMesaItem.CodigoMercadoria = pedidoItem.MercadoriaID
                mMesaItem.GUIDItem = pedidoItem.ChaveSMobileItem
                mMesaItem.Descricao = pedidoItem.DescricaoItem
                mMesaItem.AdicionalMesaItemGUID = pedidoItem.AdicionalMesaItemGUID
                mMesaItem.Adicionais = pedidoItem.Adicionais
                mMesaItem.Observacao = pedidoItem.ObservacaoItem
                mMesaItem.Mercadoria = mercadoria
                mMesaItem.tipo_faturamento = pedidoItem.tipo_faturamento

                ' The search code is filled only when a Mercadoria is attached; otherwise
                ' CodigoPesquisa keeps the MesaItem default.
                If pedidoItem.Mercadoria IsNot Nothing Then
                    mMesaItem.CodigoPesquisa = GetCodigoPesquisa(pedidoItem.Mercadoria)
                End If

                ' Starts as the item's own flag combined with the module switch. When
                ' tratarTaxaServico is True, the block below replaces this value.
                mMesaItem.Cobrar10 = pedidoItem.CobrarTaxaServico And MireriaConfig.Modulos_HabilitarBar10PorCento

                ' When service handling is on, zero quantity clears the fee, and the merchandise's
                ' NaoCobrarTaxaServico overrides an item that would otherwise be charged. Missing
                ' merchandise counts as chargeable.
                If tratarTaxaServico Then
                    If pedidoItem.CobrarTaxaServico = False Or MireriaConfig.Modulos_HabilitarBar10PorCento = False Then
                        mMesaItem.Cobrar10 = False
                    ElseIf pedidoItem.Quantidade = 0 Then
                        mMesaItem.Cobrar10 = False
                    Else
                        mMesaItem.Cobrar10 = IIf(mercadoria IsNot Nothing AndAlso mercadoria.NaoCobrarTaxaServico, False, True)
                    End If
                End If

                If (pedidoItem.Acompanhamentos IsNot Nothing) Then

                    If pedidoItem.Acompanhamentos.count > 0 Then
                        mMesaItem.Acompanhamentos = New List(Of MesaItemAcomp)
                        mMesaItem.Acompanhamentos.AddRange(pedidoItem.Acompanhamentos)
                    End If

                End If
                mMesaItem.Cancelado = pedidoItem.Cancelado
                mMesaItem.IDMesa = pedidoItem.IDMesa
                mMesaItem.IDAuxiliar = pedidoItem.IDMesaAuxiliar

                ' Items arriving without a ChaveSMobileItem get a new GUID so each MesaItem has
                ' one.
                If String.IsNullOrEmpty(mMesaItem.GUIDItem) Then
                    mMesaItem.GUIDItem = Guid.NewGuid().ToString()
                End If

                mMesaItem.lancamento_guid = strLancamentoGuid
                listaItens.Add(mMesaItem)

            End If
        Next

        Return listaItens

    End Function

    ''' <summary>
    ''' Single-item conversion without grouping or service folding: Preco equals PrecoVendido. A new
    ''' ChaveSMobileItem is generated on each call. The merchandise must exist, since its promotion,
    ''' group and tax code are read without a Nothing check.
    ''' </summary>
    Public Shared Function MesaItemToPedidoItem(mesaitem As MesaItem) As PedidoItem

        Dim mercadoria As Mercadoria = GetControleMercadoria().BuscarById(mesaitem.CodigoMercadoria)
        Dim pItem As New PedidoItem

        pItem.Mercadoria = mercadoria
        pItem.tipo_faturamento = mesaitem.tipo_faturamento
        pItem.Preco = mesaitem.PrecoVendido
        pItem.PrecoBruto = mesaitem.PrecoVendido
        pItem.Quantidade = mesaitem.QuantidadeVendida
        pItem.Cancelado = mesaitem.Cancelado
        pItem.ObservacaoItem = mesaitem.Observacao
        pItem.DataHoraImpressao = mesaitem.DataHoraImpressao
        pItem.Bar = True
        pItem.ChaveSMobileItem = System.Guid.NewGuid().ToString()
        pItem.TempoProducao = CInt(mesaitem.TempoProducao)
        pItem.TemPromocao = mercadoria.EmPromocao(Nothing)
        pItem.DataHoraDigitacao = FormatDateTime(Date.Now, DateFormat.GeneralDate)
        pItem.AtendenteItemID = mesaitem.AtendenteItem
        pItem.AtendenteItemNome = GetAtentendeItemNome(mesaitem.AtendenteItem)

        If (Not AgruparItens) Then
            pItem.ID = pItem.ID
        End If


        If pItem.Mercadoria.Grupo = "ACOMPANHAMENTO" Then
            pItem.Mercadoria.Grupo = "SELECIONE"
        End If

        ' Same fee rule as ItensToMercadorias, except that the merchandise's NaoCobrarTaxaServico
        ' can also switch the fee off.
        If mesaitem.Cobrar10 = False Or MireriaConfig.Modulos_HabilitarBar10PorCento = False Then
            pItem.CobrarTaxaServico = False
        ElseIf mesaitem.QuantidadeVendida = 0 Then
            pItem.CobrarTaxaServico = False
        Else
            pItem.CobrarTaxaServico = IIf(mercadoria.NaoCobrarTaxaServico, False, True)
        End If

        pItem.IgnorarDescontoAcrescimoItem = pItem.CobrarTaxaServico

        If (mesaitem.Acompanhamentos IsNot Nothing) Then

            If mesaitem.Acompanhamentos.Count > 0 Then
                pItem.Acompanhamentos = New List(Of MesaItemAcomp)
                pItem.Acompanhamentos.AddRange(mesaitem.Acompanhamentos)
            End If

        End If
        pItem.Cancelado = mesaitem.Cancelado
        pItem.IDMesa = mesaitem.IDMesa
        ' An empty auxiliary ID becomes 0; any other value is converted by IIf's implicit
        ' conversion.
        pItem.IDMesaAuxiliar = IIf(String.IsNullOrEmpty(mesaitem.IDAuxiliar), 0, mesaitem.IDAuxiliar)
        pItem.Situacao = mercadoria.AliquotaCodigo
        pItem.Mercadoria.Codigo = mesaitem.CodigoPesquisa

        Return pItem

    End Function

    ''' <summary>
    ''' Combo variant of MesaItemToPedidoItem: instead of generating a new key it keeps the item's
    ''' GUIDItem as ChaveSMobileItem and guid_item. AdicionalMesaItemGUID goes into parent_guid,
    ''' which links each combo part to its parent line.
    ''' </summary>
    Public Shared Function MesaItemToPedidoItemCombo(ByVal mesaitem As MesaItem) As PedidoItem

        Dim mercadoria As Mercadoria = GetControleMercadoria().BuscarById(mesaitem.CodigoMercadoria)
        Dim pItem As New PedidoItem

        pItem.Mercadoria = mercadoria
        pItem.tipo_faturamento = mesaitem.tipo_faturamento
        pItem.Preco = mesaitem.PrecoVendido
        pItem.PrecoBruto = mesaitem.PrecoVendido
        pItem.Quantidade = mesaitem.QuantidadeVendida
        pItem.Cancelado = mesaitem.Cancelado
        pItem.DataHoraImpressao = mesaitem.DataHoraImpressao
        pItem.ObservacaoItem = mesaitem.Observacao
        pItem.Bar = True
        pItem.ChaveSMobileItem = mesaitem.GUIDItem
        pItem.AdicionalMesaItemGUID = mesaitem.AdicionalMesaItemGUID
        pItem.parent_guid = mesaitem.AdicionalMesaItemGUID
        pItem.guid_item = mesaitem.GUIDItem
        pItem.TempoProducao = CInt(mesaitem.TempoProducao)
        pItem.TemPromocao = mercadoria.EmPromocao(Nothing)
        pItem.DataHoraDigitacao = FormatDateTime(Date.Now, DateFormat.GeneralDate)
        pItem.AtendenteItemID = mesaitem.AtendenteItem
        pItem.AtendenteItemNome = GetAtentendeItemNome(mesaitem.AtendenteItem)

        If (Not AgruparItens) Then
            pItem.ID = pItem.ID
        End If

        If pItem.Mercadoria.Grupo = "ACOMPANHAMENTO" Then
            pItem.Mercadoria.Grupo = "SELECIONE"
        End If

        ' Same fee and zero-quantity rules as MesaItemToPedidoItem.
        If mesaitem.Cobrar10 = False Or MireriaConfig.Modulos_HabilitarBar10PorCento = False Then
            pItem.CobrarTaxaServico = False
        ElseIf mesaitem.QuantidadeVendida = 0 Then
            pItem.CobrarTaxaServico = False
        Else
            pItem.CobrarTaxaServico = IIf(mercadoria.NaoCobrarTaxaServico, False, True)
        End If

        pItem.IgnorarDescontoAcrescimoItem = pItem.CobrarTaxaServico

        If (mesaitem.Acompanhamentos IsNot Nothing) Then

            If mesaitem.Acompanhamentos.Count > 0 Then
                pItem.Acompanhamentos = New List(Of MesaItemAcomp)
                pItem.Acompanhamentos.AddRange(mesaitem.Acompanhamentos)
            End If

        End If
        pItem.Cancelado = mesaitem.Cancelado
        pItem.IDMesa = mesaitem.IDMesa
        pItem.IDMesaAuxiliar = IIf(String.IsNullOrEmpty(mesaitem.IDAuxiliar), 0, mesaitem.IDAuxiliar)
        pItem.Situacao = mercadoria.AliquotaCodigo
        pItem.Mercadoria.Codigo = mesaitem.CodigoPesquisa

        Return pItem

    End Function


    ''' <summary>
    ''' Builds a minimal order item for a side item: price, quantity, key and tax code come from the
    ''' side item, and the attendant comes from the parent pedidoItem. No fee, group or promotion
    ''' handling is applied.
    ''' </summary>
    Public Shared Function MesaItemAcompToPedidoItem(pedidoItem As PedidoItem, ByVal mesaitem As MesaItemAcomp) As PedidoItem

        Dim mercadoria As Mercadoria = GetControleMercadoria().BuscarById(mesaitem.CodigoMercadoria)
        Dim pItem As New PedidoItem

        pItem.Mercadoria = mercadoria
        pItem.Preco = mesaitem.Preco
        pItem.PrecoBruto = mesaitem.Preco
        pItem.Quantidade = mesaitem.Quantidade
        pItem.AtendenteItemID = pedidoItem.AtendenteItemID
        pItem.AtendenteItemNome = pedidoItem.AtendenteItemNome
        pItem.ChaveSMobileItem = mesaitem.GUIDItem
        pItem.Situacao = mercadoria.AliquotaCodigo
        pItem.IDMesa = mesaitem.NumeroMesa

        Return pItem

    End Function

    ''' <summary>
    ''' Chooses which merchandise field serves as the search code from the configured
    ''' Vendas_TipoPesquisa. Internal and any unlisted type return the numeric ID as text; barcode
    ''' and reference return those fields.
    ''' </summary>
    Public Shared Function GetCodigoPesquisa(mMercadoria As Mercadoria) As String
        Select Case Vendas_TipoPesquisa
            Case Configuracao.Modelos.Tipos.TipoPesquisa.Interno
                Return CStr(mMercadoria.ID)
            Case Configuracao.Modelos.Tipos.TipoPesquisa.CodigoBarra
                Return mMercadoria.CodigoBarra
            Case Configuracao.Modelos.Tipos.TipoPesquisa.Referencia
                Return mMercadoria.Referencia
            Case Else
                Return CStr(mMercadoria.ID)
        End Select
    End Function

End Class
End Namespace
