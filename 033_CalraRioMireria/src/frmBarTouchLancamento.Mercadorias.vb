' Builds the merchandise side of the bar touch launch form. It loads product groups and sellable
' products, filters and pages them by group, and turns a chosen product into an order line:
' quantity from the text box or scale, tare and kilogram conversion, combo and add-on selection,
' merging into an existing line, stock check, then grid and totals. CarregarMesa loads an existing
' table's lines and sets mNaoCobrar10, which later launches use for the service-tax rule. Option
' Compare Text makes every string "=" here case-insensitive, including group matching. Data access
' goes through lazily created controllers that are kept in fields and reused.
Option Compare Text

Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports Mireria.DataManager.Controle
Imports System.Windows.Forms
Imports CalraRio.Mireria.Util
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports CalraRio.Mireria.View.Bar.Touch
Imports CalraRio.Mireria.Bar.Util
Imports CalraRio.Mireria.Util.CustomExtensions

Partial Public Class frmBarTouchLancamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Created on first call and cached. Client, vendor, merchandise and observation controllers
    ''' point at the local database of type ServidorTipo, while table, table-item and accompaniment
    ''' controllers point at the BAR_TipoBanco server.
    ''' </summary>
    Private Function GetControleCliente() As ControleCliente
        If mControleCliente Is Nothing Then
            mControleCliente = New ControleCliente(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Local))
            mControleCliente.Servidor = MireriaConfig.ServidorTipo
            mControleCliente.Local = TipoLocal.Local
        End If

        Return mControleCliente
    End Function

    Private Function ControleVendedor() As ControleVendedor
        If mControleVendedor Is Nothing Then
            mControleVendedor = New ControleVendedor(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Local))
            mControleVendedor.Servidor = MireriaConfig.ServidorTipo
            mControleVendedor.Local = TipoLocal.Local
        End If

        Return mControleVendedor
    End Function

    Private Function GetControleMercadoria() As ControleMercadoria
        If mControleMercadoria Is Nothing Then
            mControleMercadoria = New ControleMercadoria(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Local))
            mControleMercadoria.Servidor = MireriaConfig.ServidorTipo
            mControleMercadoria.Local = TipoLocal.Local
        End If

        Return mControleMercadoria
    End Function

    Private Function GetControleMesa() As DataManager.Controle.ControleMesa
        If mControleMesa Is Nothing Then
            mControleMesa = New DataManager.Controle.ControleMesa(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Servidor))
            mControleMesa.Servidor = MireriaConfig.BAR_TipoBanco
            mControleMesa.Local = TipoLocal.Servidor
        End If

        Return mControleMesa
    End Function

    Private Function GetControleMesaItem() As ControleMesaItem
        If mControleMesaItem Is Nothing Then
            mControleMesaItem = New ControleMesaItem(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Servidor))
            mControleMesaItem.Servidor = MireriaConfig.BAR_TipoBanco
            mControleMesaItem.Local = TipoLocal.Servidor
        End If

        Return mControleMesaItem
    End Function

    Private Function GetControleRestauranteObservacao() As ControleRestauranteObservacao
        ' Unlike the other getters, this one does not set Servidor or Local after construction.
        If mControleRestauranteObservacao Is Nothing Then mControleRestauranteObservacao = New ControleRestauranteObservacao(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Local))

        Return mControleRestauranteObservacao
    End Function

    Private Function GetControleMesaItemAcompanhamento() As ControleMesaItemAcomp
        If mControleMesaItemAcompanhamento Is Nothing Then
            mControleMesaItemAcompanhamento = New ControleMesaItemAcomp(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Servidor))
            mControleMesaItemAcompanhamento.Servidor = MireriaConfig.BAR_TipoBanco
            mControleMesaItemAcompanhamento.Local = TipoLocal.Servidor
        End If

        Return mControleMesaItemAcompanhamento
    End Function

    Private Sub CarregarGrupos()
        If mListaGrupos Is Nothing Then mListaGrupos = New List(Of String)
        ' Only the Grupo column comes back, and only for products that are neither blocked from
        ' sale nor deactivated and that have a group.
        Dim lObjetos As DataTable = GetControleMercadoria.BuscarByQuery(String.Format("SELECT DISTINCT Grupo FROM A_CAIXA_MERCADORIAS WHERE ( {0}=0 AND {1}=0 AND {2} IS NOT NULL)", "naovender", "desativado", "[grupo]", "PrecoVenda"))
        If lObjetos.Rows.Count > 0 Then
            For Each mDataRowGrupo In lObjetos.Rows
                If Dep.Uteis.nz(mDataRowGrupo(0), String.Empty) <> String.Empty Then 'Verifica se o grupo não é vazio, caso seja vazio, a mercadoria não é mostrada no lançamento
                    mListaGrupos.Add(mDataRowGrupo(0))
                End If

            Next
        End If
        lObjetos = Nothing
    End Sub

    ''' <summary>
    ''' Fills mListaMercadorias, which SelecionarGrupo filters, so it must run before any group is
    ''' selected.
    ''' </summary>
    Private Sub CarregarMercadorias()
        Dim whereString As String = String.Format("{0}=0 AND {1}=0 AND {2} IS NOT NULL AND {3}=0 ", "naovender", "desativado", "[grupo]", "SM_NaoEnviarPalm")

        ' Sorting by description here is overridden per group by the tipo_faturamento ordering in
        ' SelecionarGrupo.
        mListaMercadorias = GetControleMercadoria.BuscarByWhere(whereString).OrderBy(Function(f) f.Descricao).ToList()
    End Sub

    Private Sub SelecionarGrupo(strGrupo As String, corGrupo As Color)
        ' Matching is case-insensitive under Option Compare Text, so "Bebidas" and "BEBIDAS"
        ' select the same products.
        mListaMercadoriasGrupo = mListaMercadorias.Where(Function(f) f.Grupo = strGrupo).OrderBy(Function(f) f.tipo_faturamento).ToList()
        mCorGrupo = corGrupo
        ' Any group change goes back to the first product page before rendering.
        PaginacaoMercadoria = 1
        PaginarMercadoria(0)

    End Sub

    Private Sub SelecionarMercadoria(mMercadoria As Mercadoria)
        Dim mQtde As Decimal = 1

        If String.IsNullOrEmpty(txtQuantidade.Text) = False Then
            ' CDec raises an exception on non-numeric text, and nothing here catches it.
            mQtde = CDec(txtQuantidade.Text)
        End If

        LancarMercadoria(mMercadoria, mQtde)

        ' Resetting to 1 and selecting the text lets the next keystroke replace the quantity
        ' instead of appending to it.
        txtQuantidade.Text = 1
        txtQuantidade.SelectAll()
        txtQuantidade.Focus()
    End Sub

    Private Sub CarregarMesa(mID As Int64)
        Dim mMesa As Mesa = GetControleMesa.BuscarById(mID)
        Dim temAcompanhamento As Boolean = True

        If mMesa IsNot Nothing Then
            mNaoCobrar10 = mMesa.NaoCobrar10

            ' With the waiter filter on and the attendant's vendor record enabled as a waiter, a
            ' table with no lines from that attendant is loaded without filling the grid or
            ' refreshing totals. Its lines still go into mListaItensLancadosMesa.
            If MireriaConfig.Bar_FiltrarMesaGarcon Then
                Dim idGarcon As Integer = mAtendenteID
                Dim permitirAlteracao As Boolean = ControleVendedor.BuscarById(idGarcon).HabilitarGarcom

                If permitirAlteracao Then
                    Dim mesaItemGarcom = mMesa.Itens.Where(Function(f) f.AtendenteID = idGarcon)

                    If mesaItemGarcom.Count = 0 Then
                        temAcompanhamento = False
                    End If
                End If
            End If


            ' The table is converted to an order only to reuse the PedidoItem form of its lines.
            ' The descriptions are then copied back from the matching table lines by ID.
            Dim mPedido As Pedido = Conversao.MesaToPedido(mMesa, Sessao.EmpresaLogada, Nothing, False, False, 0)

            If MireriaConfig.BAR_BloquearMesaAposConferencia Then
                mLancamentoBloqueado = mMesa.Lacrar
            End If

            For Each x In mPedido.Itens
                ' First throws if a converted line has no table line with the same ID.
                x.DescricaoItem = mMesa.Itens.First(Function(i) i.ID = x.ID).Descricao
                If temAcompanhamento Then
                    AdicionarItemDataGrid(x, True)
                End If

                If mListaItensLancadosMesa Is Nothing Then mListaItensLancadosMesa = New List(Of PedidoItem)

                mListaItensLancadosMesa.Add(x)

            Next

            mPercentualDescontoConcedido = mMesa.Desconto
            mValorDescontoConcedido = mMesa.DescontoValor

        End If
        ' When no table is found, temAcompanhamento stays True, so totals and the service-tax
        ' legend are still refreshed.
        If temAcompanhamento Then
            AtualizarTotaisForm()
            AtualizarLegendaRemoverTaxaServico(mNaoCobrar10)
        End If

    End Sub

    Private Sub LancarMercadoria(mMercadoria As Mercadoria, Optional mQuantidade As Decimal = 1)
        Try
            Dim mItemLancado As New PedidoItem()
            Dim mItensCombo As New List(Of PedidoItem)
            ' The new GUID gives every launched line its own key, even for the same product.
            mItemLancado.ChaveSMobileItem = System.Guid.NewGuid().ToString()
            mItemLancado.Acompanhamentos = New List(Of MesaItemAcomp)
            mItemLancado.Adicionais = New List(Of MesaItem)

            If mListaItensLancados Is Nothing Then mListaItensLancados = New List(Of PedidoItem)

            mItemLancado.Mercadoria = mMercadoria
            ' Provisional. PopularPedidoItem later sets the final flag from the module setting and
            ' the table's exemption.
            mItemLancado.CobrarTaxaServico = Not mMercadoria.NaoCobrarTaxaServico

            ' The scale label's quantity (read only with the scale on: without it no label was read,
            ' and a value label divides by the price, zero for a combo).
            mItemLancado.Quantidade = If(MireriaConfig.Vendas_UsarBalanca, Balanca.FormatarQuantidade(If(mItemLancado.Preco = 0, mMercadoria.PrecoVenda, mItemLancado.Preco)), mQuantidade)

            ' The tare is subtracted only when it is positive and smaller than the quantity. With
            ' ConverterEmKg, 1500 with a tare of 200 becomes (1500 − 200) / 1000 = 1.3, while 150
            ' with the same tare becomes 0.15. Without the conversion, a quantity of 3 with a tare
            ' of 200 becomes 3 − 0.2 = 2.8.
            Dim mQtdAtual As Decimal = mMercadoria.balanca_tara

            If (mMercadoria.ConverterEmKg) Then
                If (mQtdAtual > 0 AndAlso mQuantidade - mQtdAtual > 0) Then
                    mItemLancado.Quantidade = (mQuantidade - mQtdAtual) / 1000
                Else
                    mItemLancado.Quantidade = (mQuantidade / 1000)
                End If
            Else
                If mQtdAtual > 0 AndAlso mQuantidade - mQtdAtual > 0 Then
                    mItemLancado.Quantidade -= (mQtdAtual / 1000)
                Else
                    mItemLancado.Quantidade = mQuantidade
                End If
            End If

            ' This may open the combo dialog, sets Preco to the sale price, and already appends
            ' the add-ons to mListaItensLancados ahead of the main line.
            mItensCombo.AddRange(SelecionarCombo(mItemLancado))
            ' The quantity this launch adds, as the line holds it (in kilograms when converted).
            Dim mQuantidadeLancada As Decimal = mItemLancado.Quantidade

            ' Merging is only considered for a plain line with no accompaniments, observation or
            ' add-ons, and when IsFracionated is False for the typed quantity rather than the
            ' converted one.
            If (mItemLancado.Acompanhamentos.Count = 0 And
                String.IsNullOrEmpty(mItemLancado.ObservacaoItem) And
                mItemLancado.Adicionais.Count = 0 And
                mQuantidade.IsFracionated = False) Then

                ' The service-tax comparison repeats PopularPedidoItem's rule. A merge is
                ' therefore only made into a line that would be charged the same way as the new
                ' one.
                Dim mItensJaExistentes = mListaItensLancados.Where(Function(x) x.Mercadoria.ID = mMercadoria.ID _
                                                                    AndAlso x.CobrarTaxaServico = (Not mMercadoria.NaoCobrarTaxaServico AndAlso MireriaConfig.Modulos_HabilitarBar10PorCento AndAlso Not mNaoCobrar10) _
                                                                    AndAlso (x.Acompanhamentos Is Nothing OrElse x.Acompanhamentos.Count = 0) _
                                                                    AndAlso x.Adicionais.Count = 0)

                ' When several lines match, the quantity goes to the first one in list order.
                If mItensJaExistentes IsNot Nothing AndAlso mItensJaExistentes.Count > 0 Then
                    ' The earlier line absorbs the new line's quantity, and the new PedidoItem built
                    ' above is dropped.
                    mItemLancado = mItensJaExistentes.FirstOrDefault()
                    mItemLancado.Quantidade += mQuantidadeLancada
                Else
                    mListaItensLancados.Add(mItemLancado)
                End If
            Else
                mListaItensLancados.Add(mItemLancado)
            End If

            ' On a merged line this rewrites the typing time and attendant with the current
            ' launch's values. Its price is kept because Preco is already non-zero.
            PopularPedidoItem(mItemLancado, mMercadoria)

            ' Stock is checked on the line's total after merging; on failure a new line is
            ' removed, while a merged line gives back only the quantity just added, and the
            ' add-ons SelecionarCombo put in the list go with it.
            If VerificarEstoqueMercadoria(mItemLancado) = False Then
                If mItemLancado.Quantidade = mQuantidadeLancada Then
                    mListaItensLancados.Remove(mItemLancado)
                Else
                    mItemLancado.Quantidade -= mQuantidadeLancada
                End If
                mItensCombo.ForEach(Sub(mAdicional) mListaItensLancados.Remove(mAdicional))

                Exit Sub
            End If

            AdicionarItemDataGrid(mItemLancado, False)

            mItensCombo.ForEach(Sub(mListaItemCombo)
                                    AdicionarItemDataGrid(mListaItemCombo, False)
                                End Sub)

            AtualizarTotaisForm()

        Catch ex As ComboCancelationException
            ' A cancellation raised while choosing the combo comes before the line or its add-ons
            ' reach mListaItensLancados, so the launch leaves nothing behind. The exception is
            ' logged and not rethrown, and other exception types propagate.
            LogException.Main(ex, "", True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the add-ons chosen for the line, so the caller can show them in the grid or remove
    ''' them again if the stock check fails.
    ''' </summary>
    Private Function SelecionarCombo(mPedidoItem As PedidoItem) As List(Of PedidoItem)
        Dim listaAdicionais As New List(Of PedidoItem)

        If mPedidoItem.Mercadoria Is Nothing Then Return listaAdicionais
        ' "And" does not short-circuit, so PossuiObservacoesPadrao runs, and may load the
        ' observation list, even when the first two tests are already false.
        If Not mPedidoItem.Mercadoria.TemAcompanhamento And Not mPedidoItem.Mercadoria.PerguntarAdicional And Not PossuiObservacoesPadrao(mPedidoItem.Mercadoria) Then _
            Return listaAdicionais

        Dim comboSelecionado As New ComboSelecionado()
        Dim listaDeAdicionaisLancados As New List(Of PedidoItem)

        If mPedidoItem.Adicionais IsNot Nothing Then
            ' Add-ons already on the line are converted to PedidoItem so the combo manager can
            ' show them as preselected.
            mPedidoItem.Adicionais.ForEach(Sub(f)
                                               listaDeAdicionaisLancados.Add(ConvertePara(f))
                                           End Sub)
        End If

        mPedidoItem.Preco = mPedidoItem.Mercadoria.PrecoVenda
        comboSelecionado = BarTouchLancamentoComboManager.SelecionarCombos(mPedidoItem, listaDeAdicionaisLancados, PossuiObservacoesPadrao(mPedidoItem.Mercadoria), False)
        ' The manager's key-suppression state is copied so the form can ignore the keystroke that
        ' closed the dialog.
        suprimirTecla = BarTouchLancamentoComboManager.SupressKeyPress
        ' Reassigning the parameter does not change the caller's reference, because it is passed
        ' ByVal.
        mPedidoItem = comboSelecionado.ItemPrincipal

        ' Add-ons never carry the service tax, whatever their product's setting.
        comboSelecionado.ListaAdicionais.ForEach(Sub(f)
                                                     f.CobrarTaxaServico = False
                                                 End Sub)

        listaAdicionais.AddRange(comboSelecionado.ListaAdicionais)
        mListaItensLancados.AddRange(listaAdicionais)

        Return listaAdicionais
    End Function

    Private Function PossuiObservacoesPadrao(mercadoria As Mercadoria) As Boolean
        ' With observations disabled the result is always False, and a print sector alone does not
        ' count.
        If MireriaConfig.BAR_HabilitarObservacao Then
            ' The full observation list is loaded once and reused by SolicitarObservacao.
            If mListaObservacoes Is Nothing Then mListaObservacoes = GetControleRestauranteObservacao.BuscarTodos()

            If (mListaObservacoes.Where(Function(x) x.Grupo = mercadoria.Grupo).Count > 0 Or Bar.Impressoes.GerenciadorSetoresImpressao.PossuiSetorImpressao(mercadoria)) Then
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Places each add-on of the combo in the grid and returns True in every case. The main item
    ''' itself is not placed.
    ''' </summary>
    Private Function VenderCombo(mPedidoItem As PedidoItem, combo As ComboSelecionado) As Boolean


        For Each item In combo.ListaAdicionais

            AdicionarItemDataGrid(item, False)
        Next

        Return True
    End Function

    ''' <summary>
    ''' Completes a line for display and saving. A non-zero price, such as the one SelecionarCombo
    ''' set, is kept.
    ''' </summary>
    Private Sub PopularPedidoItem(mItemLancado As PedidoItem, mMercadoria As Mercadoria)
        mItemLancado.Mercadoria = mMercadoria
        mItemLancado.MercadoriaID = mMercadoria.ID
        If mItemLancado.Preco = 0 Then mItemLancado.Preco = mMercadoria.PrecoVenda
        mItemLancado.PrecoBruto = mItemLancado.Preco
        mItemLancado.DescricaoItem = mMercadoria.Descricao
        mItemLancado.Situacao = mMercadoria.AliquotaCodigo
        ' The timestamp comes from the fiscal printer's clock rather than the machine's, formatted
        ' as text.
        mItemLancado.DataHoraDigitacao = FormatDateTime(Fiscal.ECF.GetInstancia.DataHoraAtual)
        mItemLancado.AtendenteItemID = Sessao.VendedorLogado.ID
        mItemLancado.Mercadoria = mMercadoria
        ' The attendant recorded is the form's mAtendenteID, replacing the logged-in vendor
        ' assigned two lines above.
        mItemLancado.AtendenteItemID = mAtendenteID
        mItemLancado.AtendenteItemNome = mAtendenteNome
        If mItemLancado.Acompanhamentos Is Nothing Then mItemLancado.Acompanhamentos = New List(Of MesaItemAcomp)
        mItemLancado.Mercadoria.Codigo = Conversao.GetCodigoPesquisa(mMercadoria)

        ' The tax is charged only when the module is enabled, the table is not exempt and the
        ' product is not exempt. If any one of these fails, CobrarTaxaServico is False.
        If MireriaConfig.Modulos_HabilitarBar10PorCento Then
            Dim cobrarTaxaServico As Boolean = Not mMercadoria.NaoCobrarTaxaServico

            If mNaoCobrar10 = False Then
                If cobrarTaxaServico Then
                    mItemLancado.CobrarTaxaServico = True
                Else
                    mItemLancado.CobrarTaxaServico = False
                End If
            Else
                mItemLancado.CobrarTaxaServico = False
            End If
        Else
            mItemLancado.CobrarTaxaServico = False
        End If

    End Sub

    ''' <summary>
    ''' On success the weight is written only to txtQuantidade, and the function itself ends without
    ''' a Return, so it yields 0. An exception is swallowed and also yields 0, so callers have to
    ''' read the text box.
    ''' </summary>
    Private Function GetPesoBalanca() As Decimal
        Try
            Dim mPeso As Decimal = mECF.GetPesoBalanca()

            If (mPeso <= 0) Then
                MessageBox.Show("Peso está zerado", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return 0
            End If

            txtQuantidade.Text = mPeso


        Catch ex As Exception

        End Try
    End Function

    Private Sub SolicitarAcompanhamento(ByRef mPedidoItem As PedidoItem)
    End Sub

    Private Function SelecionarAdicionais(mPedidoItem As PedidoItem) As List(Of MesaItem)
        Return New List(Of MesaItem)
    End Function

    Private Sub SolicitarObservacao(ByRef mv As PedidoItem)
        If MireriaConfig.BAR_HabilitarObservacao Then
            If mListaObservacoes Is Nothing Then mListaObservacoes = GetControleRestauranteObservacao.BuscarTodos()
        End If


        Dim grupo = mv.Mercadoria.Grupo
        ' The group test runs even with observations disabled, using the list if it was already
        ' loaded. A product with a print sector always opens the dialog.
        If (mListaObservacoes IsNot Nothing AndAlso mListaObservacoes.Where(Function(f) f.Grupo = grupo).Count > 0) Or Bar.Impressoes.GerenciadorSetoresImpressao.PossuiSetorImpressao(mv.Mercadoria) Then
            Dim mFormObservacao As frmBarObservacaoPadrao
            mFormObservacao = New frmBarObservacaoPadrao(mv.Mercadoria, mv.ObservacaoItem)

            ' The dialog starts from the line's current observation, and only OK replaces it.
            ' Cancelling keeps the old text.
            If mFormObservacao.ShowDialog = System.Windows.Forms.DialogResult.OK Then mv.ObservacaoItem = mFormObservacao.Observacao
        End If
    End Sub

End Class
