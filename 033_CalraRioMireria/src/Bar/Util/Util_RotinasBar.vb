' Bar-module routines over tables (Mesa) and their items: paying several tables as one sale,
' filling in order lines, spreading an item's cancellation to its add-ons and accompaniments,
' numbering orders, and printing and polling items sent from the online menu. The database
' controllers are created on first use and kept in Shared fields, so every call shares them, along
' with the list of items already announced. VerificarNotificacoes is the polling entry: it either
' prints and confirms new items or raises one notice whose click opens the order manager.
Option Compare Text

Imports Mireria
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo

Namespace Bar.Util
    Public Class Util_RotinasBar

#Region "Variaveis"
        Private Shared mControleMesa As DataManager.Controle.ControleMesa
        Private Shared mControleMesaItem As ControleMesaItem
        Private Shared mControleMesaItemAcomp As ControleMesaItemAcomp
        ' The online menu's items already told of by a notice (VerificarNotificacoes).
        Private Shared mItensNotificados As New List(Of Integer)


#End Region



#Region "Métodos Públicos"

        ''' <summary>
        ''' The tables' sale (their items together, each table's fee folded into its lines unless it
        ''' takes none, their discount) paid in frmVendasCaixaFechamento; on the ECF the coupon is opened
        ''' and the items sold first, as the sale screen does. True once paid.
        ''' </summary>
        Public Shared Function ReceberMesas(dono As IWin32Window, mesas As List(Of Mesa), taxaPercentual As Decimal) As Boolean
            Dim empresa = Global.CalraRio.Mireria.Util.Sessao.EmpresaLogada
            ' The first table's order supplies the header, so at least one table is needed. Each
            ' table's fee depends on its own NaoCobrar10.
            Dim pedido = DataManager.Util.Conversao.MesaToPedido(mesas(0), empresa, Nothing, True, Not mesas(0).NaoCobrar10, 0)
            ' Only the other tables' lines are taken, appended to the first table's order.
            For Each outra In mesas.Skip(1)
                pedido.Itens.AddRange(DataManager.Util.Conversao.MesaToPedido(outra, empresa, Nothing, True, Not outra.NaoCobrar10, 0).Itens)
            Next
            ' MesaToPedido leaves the lines' stored values and the order's totals to the sale (as the
            ' sale screen completes the tables it imports): the lines at their price, the fee folded in.
            CompletarItensPedido(pedido)
            ' All three totals are the sum of the lines. The tables' discounts are summed into
            ' DescontoValor without being taken off ValorTotal here.
            pedido.ValorProd = pedido.Itens.Sum(Function(i) i.Total)
            pedido.ValorSubTotal = pedido.ValorProd
            pedido.ValorTotal = pedido.ValorProd
            pedido.DescontoValor = mesas.Sum(Function(m) m.DescontoValor)
            ' The ECF coupon is used only when none of NFC-e, SAT or MEI is on, and every line is
            ' sold on it before the closing form opens.
            If Not (Configuracao.MireriaConfig.NFCe_Ativado OrElse Configuracao.MireriaConfig.SAT_Ativado OrElse Configuracao.MireriaConfig.MEI_Ativado) Then
                Fiscal.ECF.GetInstancia().AbrirCupomFiscal()
                pedido.Itens.ForEach(Sub(i) Fiscal.ECF.GetInstancia().VenderItem(i, False))
            End If
            ' Any dialog result other than OK returns False.
            Using frm As New frmVendasCaixaFechamento(pedido, False, taxaPercentual)
                Return frm.ShowDialog(dono) = DialogResult.OK
            End Using
        End Function

        ''' <summary>
        ''' The lines' stored values, which MesaToPedido leaves unset and the sale and its NFC-e read, for
        ''' the till's receipt of tables and the remote commands' closing alike.
        ''' </summary>
        Public Shared Sub CompletarItensPedido(pedido As Pedido)
            ' Each item needs its Mercadoria loaded, since its ID and description are copied from
            ' it.
            For Each item In pedido.Itens
                item.MercadoriaID = item.Mercadoria.ID
                item.DescricaoItem = item.Mercadoria.Descricao
                ' Example: 1.5 x 10.01 = 15.015 rounds away from zero to 15.02. With Preco 9.00
                ' the discount is 1.5 x 1.01 = 1.515, so 1.52.
                item.SubTotal = Math.Round(item.Quantidade * item.PrecoBruto, 2, MidpointRounding.AwayFromZero)
                item.DescontoItem = Math.Round(item.Quantidade * (item.PrecoBruto - item.Preco), 2, MidpointRounding.AwayFromZero)
                item.NFCe_ValorProd = item.SubTotal
                item.PrecoCupomFiscal = item.PrecoBruto
                ' Cut, not rounded, to three places: 1.23456 becomes 1.234.
                item.QuantidadeTruncada = Math.Truncate(item.Quantidade * 1000) / 1000
            Next
        End Sub

        ''' <summary>
        ''' Only each accompaniment's quantity changes, set to the cancelled item's sold quantity.
        ''' CInt rounds that to a whole number, taking a half to the even one (2.5 gives 2). Passing
        ''' Nothing does nothing.
        ''' </summary>
        Public Shared Sub CancelarAcompanhamentosItem(ByVal mItemCacelado As MesaItem)
            If mItemCacelado IsNot Nothing Then
                Dim mLista = GetControleMesaItemAcomp().BuscarByWhere($"MesaItemID = {mItemCacelado.ID}").ToList
                For Each acompanhamento In mLista
                    acompanhamento.Quantidade = CInt(mItemCacelado.QuantidadeVendida)
                    GetControleMesaItemAcomp().Atualizar(acompanhamento)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Add-ons are item rows whose AdicionalMesaItemID is this item's ID. Each one takes the
        ''' item's cancellation data and quantities and is saved separately.
        ''' </summary>
        Public Shared Sub CancelarAdicionaisItem(ByVal mItemCacelado As MesaItem)
            If mItemCacelado IsNot Nothing Then
                Dim mListaAdicionais = GetAdicionaisItem(mItemCacelado)
                For Each adicional In mListaAdicionais
                    adicional.Cancelado = mItemCacelado.Cancelado
                    adicional.CancelamentoDataHora = mItemCacelado.CancelamentoDataHora
                    adicional.CancelamentoMotivo = mItemCacelado.CancelamentoMotivo
                    adicional.CancelamentoUsuario = mItemCacelado.CancelamentoUsuario
                    adicional.QuantidadeCancelada = mItemCacelado.QuantidadeCancelada
                    adicional.QuantidadeVendida = mItemCacelado.QuantidadeVendida
                    GetControleMesaItem().Atualizar(adicional)
                Next
            End If
        End Sub

        ''' <summary>
        ''' mItem must not be Nothing in this lookup or the next one.
        ''' </summary>
        Public Shared Function GetAdicionaisItem(ByVal mItem As MesaItem) As List(Of MesaItem)
            Return GetControleMesaItem().BuscarByField("AdicionalMesaItemID", mItem.ID)
        End Function

        Public Shared Function GetAcompanhamentosItem(ByVal mItem As MesaItem) As List(Of MesaItemAcomp)
            Return GetControleMesaItemAcomp().BuscarByWhere($"MesaItemID = {mItem.ID}").ToList
        End Function


        ''' <summary>
        ''' Pads the number on the left with zeros to the configured digit count, after the prefix.
        ''' With 4 digits, 7 becomes 0007, and a longer number is kept whole.
        ''' </summary>
        Public Shared Function GetNumeroCatracaFormatado(ByVal numero As String) As String

            Return $"{Configuracao.MireriaConfig.Modulos_CatracaEletronicaPrefixo}{numero.ToString.PadLeft(Configuracao.MireriaConfig.Modulos_CatracaComandaQuantidadeDigitos, "0"c)}"
        End Function

        ''' <summary>
        ''' Items of one launch (same lancamento_guid) share one order number. If a row found with
        ''' that guid has a number above zero, that number is reused; otherwise the stored last
        ''' number plus one is used. Example: last 41 and nothing found gives 42 and stores 42; a
        ''' found 40 gives 40 and 41 stays.
        ''' </summary>
        Public Shared Function SetProximaSequencia(ByVal item As MesaItem, Optional ByVal listaItens As List(Of MesaItem) = Nothing) As MesaItem

            If IsNothing(item) Then Return item
            'pegar configuracao
            Dim controleConfig = DataManager.Util.ControleFactory(Of MesaConfig).GetMesas
            ' Only the first MesaConfig row is used; with none the version below is 0 and no number is given.
            Dim config = controleConfig.BuscarTodos.FirstOrDefault
            Dim mItemExistente As MesaItem = New MesaItem()

            ' Without a list the launch is read from the database, queried twice. With a list only
            ' the list is searched, and a guid not in it leaves mItemExistente as Nothing.
            If IsNothing(listaItens) Then
                Dim controleItem = DataManager.Util.ControleFactory(Of MesaItem).GetMesas
                Dim itemDistinct = controleItem.BuscarByField("lancamento_guid", item.lancamento_guid)
                If Not IsNothing(itemDistinct) Then
                    mItemExistente = controleItem.BuscarByField("lancamento_guid", item.lancamento_guid).FirstOrDefault
                End If
            End If

            If Not IsNothing(listaItens) Then
                mItemExistente = listaItens.FirstOrDefault(Function(i) i.lancamento_guid = item.lancamento_guid)
            End If

            ' Numbering runs only on a MesasConfig database version above 28; otherwise the item
            ' is returned unchanged.
            If KDS.Service.GetVersaoBancoMesasConfig() > 28 Then
                Dim numeroPedido As Integer = config.pedido_sequencia_ultimo_numero + 1
                If Not IsNothing(mItemExistente) Then
                    If mItemExistente.pedido_sequencia > 0 Then numeroPedido = mItemExistente.pedido_sequencia
                End If
                item.pedido_sequencia = numeroPedido
                ' The stored last number is raised to the item's number and never lowered by a
                ' reused one.
                If item.pedido_sequencia > config.pedido_sequencia_ultimo_numero Then config.pedido_sequencia_ultimo_numero = item.pedido_sequencia
                controleConfig.Atualizar(config)
            End If

            Return item
        End Function

        ''' <summary>
        ''' Picks the table's items (only that launch when guidItem is given) that are not
        ''' cancelled, have a print sector for their product, are not add-ons and were never
        ''' printed. All of them go to one modal print form under the first item's attendant.
        ''' </summary>
        Public Shared Sub ImprimirItensTanoMenu(ByVal mesaSelecionada As Mesa, ByVal guidItem As String)

            Dim mItens = (From f In mesaSelecionada.Itens
                          Where (String.IsNullOrEmpty(guidItem) OrElse f.lancamento_guid = guidItem) And
                                Not f.Cancelado And
                                CalraRio.Mireria.Bar.Impressoes.GerenciadorSetoresImpressao.GetSetor(f.CodigoMercadoria).Count > 0 And
                                f.AdicionalMesaItemID = 0 And
                                f.DataHoraImpressao = DateTime.MinValue).ToList

            If mItens.Count > 0 Then
                Using mFrm = New frmImpressao(mItens.ToList, mItens.FirstOrDefault.AtendenteItemNome, True,
                                              False, True, mesaSelecionada)
                    mFrm.mOrigemImpressao = "BAR"
                    mFrm.ShowDialog()
                End Using
            End If

            mItens = Nothing

        End Sub

        Public Shared Sub VerificarNotificacoes(ByVal form As Form)

            ' Any error ends this check quietly, and items not yet confirmed or announced come
            ' back in the next one.
            Try
                ' The notices are unconfirmed items whose origin is the pending-items origin of
                ' the online menu.
                Dim mFiltro = $" lancamento_confirmado = {False} And lancamento_origem = '{CalraRio.Mireria.Enumeradores.Util.GetEnumDescription(Configuracao.Enuns.Origem_Pedido.Itens_Pendentes)}'"
                Dim mNotificacoes = GetControleMesaItem().BuscarByWhere(mFiltro).ToList
                Dim mQtItens = mNotificacoes.Count

                If mQtItens > 0 Then

                    ' One entry per table that has pending items.
                    Dim mLista = mNotificacoes.GroupBy(Function(p) p.IDMesa).Select(Function(g) New With {.IdMesa = g.Key}).ToList

                    ' With automatic acceptance the items are printed per table, unless the print
                    ' manager handles printing, and then confirmed. No notice is shown in that
                    ' case.
                    If Configuracao.MireriaConfig.BAR_TaNoMenuAceiteAutomatico Then

                        'imprime os itens
                        If Not Configuracao.MireriaConfig.BAR_GerenciadorImpressao Then
                            For Each item In mLista
                                Dim Mesa = GetControleMesa().BuscarById(item.IdMesa)
                                ImprimirItensTanoMenu(Mesa, String.Empty)

                            Next
                        End If

                        'Marca todos itens como visualizados
                        For Each item In mNotificacoes

                            ' Items are confirmed after printing, each read again so that what the
                            ' print saved (Impresso) stays. The next check filters on unconfirmed
                            ' items, so a failed print is retried there.
                            Dim mItem = GetControleMesaItem().BuscarById(item.ID)
                            If mItem Is Nothing Then Continue For
                            mItem.lancamento_confirmado = True
                            GetControleMesaItem().Atualizar(mItem)

                        Next

                    Else
                        ' One notice for a set of new orders: items already told of are not told again.
                        Dim mNovos = mNotificacoes.Select(Function(i) i.ID).Except(mItensNotificados).ToList
                        If mNovos.Count = 0 Then Exit Sub

                        If Configuracao.MireriaConfig.Modulos_AlertarMesas Then
                            My.Computer.Audio.Play(My.Resources.NovoAlertaSonoro, Microsoft.VisualBasic.AudioPlayMode.Background)
                        End If

                        ' With more than one table these stay 0 and Nothing, so the notice opens
                        ' the manager with table 0 and no launch. With one table, the first item's
                        ' launch is used.
                        Dim mIdMesaAutomatica As Integer
                        Dim mItemAutomatico As String

                        If mLista.Count = 1 Then
                            Dim item = mNotificacoes.FirstOrDefault
                            mIdMesaAutomatica = item.IDMesa
                            mItemAutomatico = item.lancamento_guid
                        End If
                        Dim mAcaoNotificacao As Action = Sub()
                                                             VerificarPedidoTaNoMenu(mIdMesaAutomatica, mItemAutomatico)
                                                         End Sub
                        ' Invoke runs the notice on the thread that owns the form and waits for it
                        ' to return.
                        form.Invoke(Sub()
                                        Visao.UtilVisao.CriarNotificacao("Tá no menu", "Atenção!",
                                                              "Existem novas notificações dos seus clientes!",
                                                              My.Resources.delivery_origem_alrarel, 5,
                                                              mAcaoNotificacao)

                                    End Sub)
                        ' Told only once shown: a closed form's Invoke fails and leaves them to the next check.
                        mItensNotificados.AddRange(mNovos)

                    End If

                End If
            Catch e As Exception
            End Try
        End Sub


#End Region

#Region "Metodos Privados"

        ''' <summary>
        ''' Modal, so it returns only when the manager form closes.
        ''' </summary>
        Private Shared Sub VerificarPedidoTaNoMenu(ByVal idMesa As Integer, ByVal guidItem As String)
            Using Frm = New frmTanoMenuGerenciadorPedidos(idMesa, guidItem)
                Frm.ShowDialog()
            End Using
        End Sub

        ''' <summary>
        ''' Each controller is made on its first call with the bar's connection and database type,
        ''' then reused by every later call. A later change to those settings does not reach it.
        ''' </summary>
        Private Shared Function GetControleMesa() As DataManager.Controle.ControleMesa
            If mControleMesa Is Nothing Then
                mControleMesa = New DataManager.Controle.ControleMesa(DataManager.Util.StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.BAR_TipoBanco, Configuracao.Enuns.TipoLocal.TipoLocal_Bar))
                mControleMesa.Servidor = Configuracao.MireriaConfig.BAR_TipoBanco
                mControleMesa.Local = Configuracao.Enuns.TipoLocal.TipoLocal_Bar
            End If
            Return mControleMesa
        End Function

        Private Shared Function GetControleMesaItem() As ControleMesaItem
            If mControleMesaItem Is Nothing Then
                mControleMesaItem = New ControleMesaItem(DataManager.Util.StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.BAR_TipoBanco, Configuracao.Enuns.TipoLocal.TipoLocal_Bar))
                mControleMesaItem.Servidor = Configuracao.MireriaConfig.BAR_TipoBanco
                mControleMesaItem.Local = Configuracao.Enuns.TipoLocal.TipoLocal_Bar
            End If
            Return mControleMesaItem
        End Function

        Private Shared Function GetControleMesaItemAcomp() As ControleMesaItemAcomp
            If mControleMesaItemAcomp Is Nothing Then
                mControleMesaItemAcomp = New ControleMesaItemAcomp(DataManager.Util.StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.BAR_TipoBanco, Configuracao.Enuns.TipoLocal.TipoLocal_Bar))
                mControleMesaItemAcomp.Servidor = Configuracao.MireriaConfig.BAR_TipoBanco
                mControleMesaItemAcomp.Local = Configuracao.Enuns.TipoLocal.TipoLocal_Bar
            End If
            Return mControleMesaItemAcomp
        End Function

#End Region

    End Class
End Namespace
