' Handles item entry on the bar order form. LancarItem checks a product, builds a MesaItem with
' its quantity, tare, stock check and service-charge flag, and appends it to mListaItens and the
' current grid. When the product has accompaniments, add-ons or standard notes, SelecionarCombo
' opens the touch combo dialog. GetItensFromCombo then launches each chosen add-on back through
' LancarItem, so the add-ons reach the grid before their main item. The fields
' mercadoriaSelecionada and listaAcompTemp carry state between these nested calls. RemoverItem
' deletes both the grid row and the list entry by GUID.
Option Compare Text

Imports Mireria.Configuracao
Imports Mireria.DataManager
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.ControleNivel1
Imports Mireria.DataManager.ControleNivel2
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Modelo.Filtro
Imports Mireria.DataManager.Util
Imports Mireria.PrintManager
Imports Mireria.TEF.Api
Imports CalraRio.Mireria.Util
Imports CalraRio.Mireria.Bar.Util
Imports CalraRio.Mireria.View.Bar.Touch

Partial Public Class frmBarLancamento
    Inherits System.Windows.Forms.Form

#Region "VARIAVEIS"
    ''' <summary>
    ''' Items launched on this form; RemoverItem deletes entries by GUID and LancarItem creates the
    ''' list when it is first needed.
    ''' </summary>
    Private mListaItens As List(Of MesaItem)
    ''' <summary>
    ''' When set, LancarItem uses this product instead of looking up its code argument, so it must
    ''' be cleared before launching a different product.
    ''' </summary>
    Private mercadoriaSelecionada As Mercadoria
    ''' <summary>
    ''' Accompaniments returned by the last combo dialog; LancarItem attaches whatever is held here
    ''' to the item it builds.
    ''' </summary>
    Private listaAcompTemp As List(Of MesaItemAcomp)
    ''' <summary>
    ''' Nothing means no table is selected, and then the service charge is allowed whenever the
    ''' module is enabled.
    ''' </summary>
    Private mesaSelecionada As Mesa
    Private suprimirTeclas As Boolean
#End Region

#Region "METODOS"

    ''' <summary>
    ''' The add-on path passes mGUIDItemOrigem (the main item's link) and mGUIDItem, and these
    ''' suppress the combo dialog. taxaServicoParent replaces the product's own service-charge
    ''' setting only when an origin GUID is given.
    ''' </summary>
    Private Sub LancarItem(mTipoLancamento As TipoLancamento, codMercadoria As String, quantidadeItem As Double, Optional listaAcomp As List(Of MesaItemAcomp) = Nothing, Optional mGUIDItemOrigem As String = "", Optional mGUIDItem As String = "", Optional taxaServicoParent As Boolean = False)
        Try
            Dim mMesaItem As MesaItem
            Dim mMercadoria As Mercadoria

            ' An empty code leaves mMercadoria as Nothing, which ends in the "not located" message
            ' below.
            If codMercadoria <> String.Empty Then
                If mercadoriaSelecionada Is Nothing Then
                    mMercadoria = Me.GetControleMercadoria.BuscarById(CInt(codMercadoria))
                Else
                    mMercadoria = mercadoriaSelecionada
                End If
            End If

            If Not mMercadoria Is Nothing Then
                mercadoriaSelecionada = mMercadoria

                ' Pizza products skip the zero-price check. A product with accompaniments may also
                ' have a zero price, because the combo dialog sets the final price.
                If Not mercadoriaSelecionada.Restaurante_Pizza Then
                    If mercadoriaSelecionada.PrecoVenda = 0 And mercadoriaSelecionada.TemAcompanhamento = False Then
                        MessageBox.Show("A mercadoria não pode ser vendida. O preço está zerado", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        txtMercadoria.Text = String.Empty
                        lbValorItem.Text = "0,00"
                        txtPesquisarMercadoria.Focus()
                        Exit Sub
                    End If
                End If

                If mercadoriaSelecionada.Desativado Then
                    MessageBox.Show("A mercadoria selecionada está desativada", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    txtMercadoria.Text = String.Empty
                    lbValorItem.Text = "0,00"
                    txtPesquisarMercadoria.Focus()
                    Exit Sub
                ElseIf mercadoriaSelecionada.IsServico Then
                    ' A service can be sold with NFC-e enabled only if it has a service-list code.
                    If MireriaConfig.NFCe_Ativado Then
                        If String.IsNullOrEmpty(mercadoriaSelecionada.ItemListaServico) Then
                            MessageBox.Show("Esse serviço não tem o código de serviço, vá no cadastro da mercadoria, informe e depois tente vender.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            txtMercadoria.Text = String.Empty
                            lbValorItem.Text = "0,00"
                            txtPesquisarMercadoria.Focus()
                            Exit Sub
                        End If
                    End If
                End If

                If mercadoriaSelecionada.TaxaEntrega Then
                    MessageBox.Show("A mercadoria selecionada está configurada como taxa de entrega, a mesma não pode ser vendida", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    txtMercadoria.Text = String.Empty
                    lbValorItem.Text = "0,00"
                    txtPesquisarMercadoria.Focus()
                    Exit Sub
                End If

                If mercadoriaSelecionada.NaoVender Then
                    MessageBox.Show("A mercadoria selecionada está marcada no cadastro como não vender", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    txtMercadoria.Text = String.Empty
                    lbValorItem.Text = "0,00"
                    txtPesquisarMercadoria.Focus()
                    Exit Sub
                ElseIf mercadoriaSelecionada.SM_NaoEnviarPalm Then
                    MessageBox.Show("A mercadoria selecionada está configurada como não enviar palm, a mesma não pode ser vendida", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    txtMercadoria.Text = String.Empty
                    lbValorItem.Text = "0,00"
                    txtPesquisarMercadoria.Focus()
                    Exit Sub
                End If

                mMesaItem = New MesaItem
                ' The item carries its product from the start: the combo dialog reads it there.
                mMesaItem.Mercadoria = mMercadoria
                mMesaItem.CodigoMercadoria = CInt(mMercadoria.Codigo)
                mMesaItem.CodigoPesquisa = Conversao.GetCodigoPesquisa(mMercadoria)
                mMesaItem.CodigoMercadoria = CInt(mMercadoria.Codigo)
                ' Formatting the time and parsing it back drops fractions of a second. CDate uses
                ' the current culture, so this depends on a day-first date format.
                mMesaItem.DataHoraRegistro = CDate(Date.Now.ToString("dd/MM/yyyy HH:mm:ss"))
                mMesaItem.Descricao = mMercadoria.Descricao
                mMesaItem.AdicionalMesaItemGUID = mGUIDItemOrigem
                mMesaItem.GUIDItem = mGUIDItem
                ' A String compared to Nothing is also equal when it is empty, so an empty GUID
                ' argument gets a new GUID as well.
                If mMesaItem.GUIDItem = Nothing Then mMesaItem.GUIDItem = Guid.NewGuid.ToString
                ' CInt throws on a non-numeric attendant code, and the general handler below then
                ' shows that message.
                mMesaItem.AtendenteItem = CInt(txtAtendente.Text)
                mMesaItem.AtendenteItemNome = Me.lbAtendenteNome.Text

                mMesaItem.PrecoVendido = CDbl(mMercadoria.PrecoVenda)
                Dim Qtd As Double = quantidadeItem
                Dim mCodigoMercadoria As String

                mCodigoMercadoria = mercadoriaSelecionada.Codigo
                ' With the scale enabled, the code and quantity go through Balanca, and the
                ' quantity shown and used is the one the scale reports.
                If MireriaConfig.Vendas_UsarBalanca Then
                    mCodigoMercadoria = Balanca.FormatarCodigo(mCodigoMercadoria, CDec(Qtd))
                    txtQuantidade.Text = Balanca.QuantidadeBalanca.ToString
                    Qtd = CDbl(Balanca.QuantidadeBalanca)
                Else
                    ' In this branch Vendas_UsarBalanca is False, so Not
                    ' MireriaConfig.Vendas_UsarBalanca makes the whole condition true and
                    ' mCodigoDigitado is always set here.
                    If mCodigoMercadoria <> "2" Or Not MireriaConfig.Vendas_UsarBalanca Or (Len(mCodigoMercadoria) < 13 And mCodigoMercadoria.Substring(0, 1) = "2") Then
                        Balanca.mCodigoDigitado = True
                    End If
                End If

                mMesaItem.QuantidadeVendida = If(MireriaConfig.Vendas_UsarBalanca, CDbl(Balanca.FormatarQuantidade(CDec(mMesaItem.PrecoVendido))), Qtd)
                Dim Tara As Decimal
                Decimal.TryParse(txtTara.Text, Tara)

                ' For products converted to kg the typed quantity is divided by 1000. Values of 10
                ' or less are refused and values of 1000 or more need confirmation. Example: 450
                ' with tare 50 gives (450-50)/1000 = 0.4. With tare 500, the subtraction is not
                ' positive, so the tare is ignored and the result is 0.45.
                If mMercadoria.ConverterEmKg Then
                    If Qtd <= 10 Then
                        MessageBox.Show("Selecione uma quantidade válida para a mercadoria com a opção Self Service marcada", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    ElseIf Qtd >= 1000 Then
                        If MessageBox.Show("Quantidade acima do normal, lançar mesmo assim.", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then
                            Exit Sub
                        End If
                    End If

                    If Tara > 0 AndAlso Qtd - CDbl(Tara) > 0 Then
                        mMesaItem.QuantidadeVendida = (Qtd - CDbl(Tara)) / 1000
                    Else 'sem tara
                        mMesaItem.QuantidadeVendida = Qtd / 1000
                    End If
                Else 'não é self service
                    ' For other products, tare is taken in thousandths off the quantity. Example:
                    ' quantity 2 with tare 100 gives 2 - 0.1 = 1.9.
                    If Qtd >= 100 Then
                        If MessageBox.Show("Quantidade acima do normal, lançar mesmo assim.", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then
                            Exit Sub
                        End If
                    End If
                    If Tara > 0 Then
                        mMesaItem.QuantidadeVendida = CDbl(CDec(mMesaItem.QuantidadeVendida) - (Tara / 1000))
                    Else 'sem tara
                        mMesaItem.QuantidadeVendida = Qtd
                    End If
                End If

                ' When the stock check returns False, the item is dropped before it touches the
                ' list or the grid.
                If Not mMercadoria.NaoControlarEstoque Then
                    If VerificarEstoqueMercadoria(mMesaItem) = False Then Exit Sub
                End If
                mMesaItem.PercentualServico = Sessao.GetTaxaServico()
                mMesaItem.ListaSetoresImpressao = Bar.Impressoes.GerenciadorSetoresImpressao.GetSetor(mMercadoria.ID)
                ' Items converted to kg are never grouped with other rows.
                If mMercadoria.ConverterEmKg Then
                    mMesaItem.NaoAgrupar = True
                Else
                    mMesaItem.NaoAgrupar = False
                End If
                mMesaItem.Observacao = txtObservacao.Text

                ' Only top-level items open the combo dialog. Add-ons arrive with an origin GUID,
                ' which prevents the nested LancarItem calls from opening the dialog again.
                If String.IsNullOrEmpty(mGUIDItemOrigem) Then
                    If mMercadoria.TemAcompanhamento Or mMercadoria.PerguntarAdicional Or PossuiObservacaoPadrao(mMercadoria) Then
                        mercadoriaSelecionada = mMercadoria
                        SelecionarCombo(mercadoriaSelecionada, mMesaItem)

                        If Not listaAcompTemp Is Nothing Then
                            listaAcomp = listaAcompTemp
                        End If
                    End If
                End If

                If listaAcompTemp IsNot Nothing Then
                    mMesaItem.Acompanhamentos = listaAcompTemp
                End If
                SolicitarObservacoesPadrao(mMercadoria, mMesaItem)

                ' Truncation applies when the quantity text has more than two digits after the
                ' comma. The total is cut, not rounded, to two decimals, and the quantity is
                ' rebuilt from it. Example: 0.4567 x 12.90 = 5.89143, cut to 5.89, and 5.89 /
                ' 12.90 rounds to 0.457. This relies on a comma decimal separator.
                If MireriaConfig.Vendas_TruncarTotal = True Then
                    Dim mVenda As String = mMesaItem.QuantidadeVendida.ToString
                    If InStr(mVenda, ",", CompareMethod.Text) > 0 Then
                        If Len(mVenda) - InStr(mVenda, ",", CompareMethod.Text) > 2 Then
                            Dim mTotalTexto As String = CStr(mMesaItem.QuantidadeVendida * mMesaItem.PrecoVendido)
                            Dim mTotal As Double = CDbl(If(InStr(mTotalTexto, ",", CompareMethod.Text) > 0, Mid(mTotalTexto, 1, InStr(mTotalTexto, ",", CompareMethod.Text) + 2), mTotalTexto))
                            Dim mQtd As Double = Math.Round(mTotal / mMesaItem.PrecoVendido, 3)

                            mMesaItem.QuantidadeVendida = mQtd
                        End If
                    End If
                End If

                ' Add-ons inherit the main item's charge flag. Cobrar10 is only ever set to True
                ' here, and only when the module is on and the table (if any) is not marked
                ' NaoCobrar10.
                Dim taxaServ As Boolean = Not mMercadoria.NaoCobrarTaxaServico
                If Not String.IsNullOrEmpty(mGUIDItemOrigem) Then
                    taxaServ = taxaServicoParent
                End If
                If MireriaConfig.Modulos_HabilitarBar10PorCento Then
                    If mesaSelecionada Is Nothing Then
                        If taxaServ Then mMesaItem.Cobrar10 = taxaServ
                    ElseIf Not mesaSelecionada.NaoCobrar10 Then
                        If taxaServ Then mMesaItem.Cobrar10 = taxaServ
                    End If
                End If

                ' CInt fails on an empty ID, which ValidarEntradaLancamentoItem prompts about.
                mMesaItem.IDMesa = CInt(txtID.Text)
                mMesaItem.IDAuxiliar = txtMesa.Text

                mMesaItem.AtendenteItem = CInt(txtAtendente.Text)
                If mListaItens Is Nothing Then mListaItens = New List(Of MesaItem)
                mListaItens.Add(mMesaItem)
                ' After the row is added, the entry fields are reset and the totals are
                ' recomputed.
                LancarItemDataGrid(mTipoLancamento, mMesaItem)
                ZerarLancamento()
                AtualizarValores()
            Else
                MessageBox.Show("Mercadoria não localizada", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As ComboCancelationException
            ' Cancelling the combo dialog discards the item and only clears the entry fields.
            Console.WriteLine("Lancamento do combo cancelado")
            ZerarLancamento()
        Catch ex As Exception
            ' The exception is tagged with the form and method name before its message is shown.
            Dim mOrigem As String = $"{ToString()}.{System.Reflection.MethodBase.GetCurrentMethod().Name}"
            ex.Data.Add(mOrigem, mOrigem)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub


    ''' <summary>
    ''' Returns False when the module is off, True with no table selected, and otherwise the
    ''' opposite of the table's NaoCobrar10.
    ''' </summary>
    Private Function GetCobrancaTaxaServico() As Boolean
        If MireriaConfig.Modulos_HabilitarBar10PorCento Then
            If mesaSelecionada IsNot Nothing Then
                Return Not mesaSelecionada.NaoCobrar10
            End If
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Unlike the check in LancarItem, pizza products also open the dialog here. When no condition
    ''' holds, an empty list is returned and the item is left unchanged.
    ''' </summary>
    Private Function SelecionarCombo(mercadoriaSelecionada As Mercadoria, itemLancado As MesaItem) As List(Of MesaItem)
        Dim combo As New ComboSelecionado
        Dim itens As New List(Of MesaItem)
        formApoioAtivo = False
        If mercadoriaSelecionada.TemAcompanhamento Or mercadoriaSelecionada.Restaurante_Pizza Or mercadoriaSelecionada.PerguntarAdicional Or PossuiObservacaoPadrao(mercadoriaSelecionada) Then
            combo = BarTouchLancamentoComboManager.SelecionarCombos(itemLancado, itemLancado.Adicionais, PossuiObservacaoPadrao(mercadoriaSelecionada), GetCobrancaTaxaServico())
            ' The dialog's key-suppression state is copied so that the form can ignore the key
            ' that closed it.
            suprimirTeclas = BarTouchLancamentoComboManager.SupressKeyPress
            listaAcompTemp = combo.ItemPrincipal.Acompanhamentos
            itens = GetItensFromCombo(combo, itemLancado)
        End If
        Return itens
    End Function

    ''' <summary>
    ''' Re-opens the combo dialog for an item already on the grid. The price is first reset to the
    ''' product's base price, so the dialog starts from the undiscounted value. The old add-ons are
    ''' then removed, the item takes the dialog's new GUID, and the new add-ons are launched.
    ''' </summary>
    Private Sub EditarCombo(mercadoriaSelecionada As Mercadoria, ByRef itemLancado As MesaItem)
        Dim combo As New ComboSelecionado
        Dim itens As New List(Of MesaItem)
        If mercadoriaSelecionada.TemAcompanhamento Or mercadoriaSelecionada.Restaurante_Pizza Or mercadoriaSelecionada.PerguntarAdicional Or PossuiObservacaoPadrao(mercadoriaSelecionada) Then
            itemLancado.PrecoVendido = CDbl(itemLancado.Mercadoria.PrecoVenda)
            combo = BarTouchLancamentoComboManager.SelecionarCombos(itemLancado, itemLancado.Adicionais, PossuiObservacaoPadrao(mercadoriaSelecionada), GetCobrancaTaxaServico())
            suprimirTeclas = BarTouchLancamentoComboManager.SupressKeyPress
            listaAcompTemp = combo.ItemPrincipal.Acompanhamentos

            itemLancado.PercentualServico = Sessao.GetTaxaServico()
            itemLancado.PrecoVendido = CDbl(combo.ItemPrincipal.Preco)
            itemLancado.tipo_faturamento = combo.ItemPrincipal.tipo_faturamento
            itemLancado.Acompanhamentos = combo.ItemPrincipal.Acompanhamentos
            itemLancado.Adicionais.ForEach(Sub(item)
                                               RemoverItem(TipoLancamento.Atual, item)
                                           End Sub)
            itemLancado.Adicionais = combo.ItemPrincipal.Adicionais
            ' The previous GUID must be captured before it is overwritten, because it is the only
            ' way to find the old row afterwards.
            Dim GUIDAnterior As String = itemLancado.GUIDItem
            itemLancado.GUIDItem = combo.ItemPrincipal.guid_item
            ' Clearing this before the add-ons are relaunched stops them from receiving the main
            ' item's accompaniments.
            listaAcompTemp = Nothing
            AtualizarAdicionais(itemLancado.Adicionais, itemLancado)
            RemoverItem(TipoLancamento.Atual, New MesaItem With {.GUIDItem = GUIDAnterior})
        End If
    End Sub

    ''' <summary>
    ''' Items with no GUID are ignored. Only the Atual and Mesa grids are searched.
    ''' </summary>
    Private Sub RemoverItem(mTipoLancamento As TipoLancamento, item As MesaItem)
        If String.IsNullOrEmpty(item.GUIDItem) Then
            Exit Sub
        End If

        Dim grid As DataGridView = Nothing
        Dim row As DataGridViewRow = Nothing

        Select Case mTipoLancamento
            Case TipoLancamento.Atual
                ' EndEdit commits any pending cell edit so that the GUID cells read current
                ' values. The comparison follows Option Compare Text.
                dgMercadorias.EndEdit()
                row = dgMercadorias.Rows.Cast(Of Object)() _
                .Select(Function(linha) DirectCast(linha, DataGridViewRow)) _
                .Where(Function(linha) linha.Cells(GUIDItem.Name).Value = item.GUIDItem) _
                .Select(Function(linha) linha) _
                .FirstOrDefault
                grid = dgMercadorias
            Case TipoLancamento.Mesa
                dgMercadoriasNaMesa.EndEdit()
                row = dgMercadoriasNaMesa.Rows.Cast(Of Object)() _
                .Select(Function(linha) DirectCast(linha, DataGridViewRow)) _
                .Where(Function(linha) linha.Cells(GUIDItemMesa.Name).Value = item.GUIDItem) _
                .Select(Function(linha) linha) _
                .FirstOrDefault
                grid = dgMercadoriasNaMesa
        End Select
        grid.Rows.Remove(row)
        ' If no list entry matches, Remove receives Nothing and the list is left unchanged.
        Dim itemLista = mListaItens.Where(Function(c) c.GUIDItem = item.GUIDItem).FirstOrDefault
        mListaItens.Remove(itemLista)
    End Sub

    ''' <summary>
    ''' Each add-on keeps its own GUID and its link to the main item, and its charge flag follows
    ''' the main item's Cobrar10.
    ''' </summary>
    Private Sub AtualizarAdicionais(adicionais As List(Of MesaItem), itemPrincial As MesaItem)
        For Each adicional As MesaItem In adicionais
            LancarItem(TipoLancamento.Atual, CStr(adicional.CodigoMercadoria), adicional.QuantidadeVendida, Nothing, adicional.AdicionalMesaItemGUID, adicional.GUIDItem, itemPrincial.Cobrar10)
        Next
    End Sub

    ''' <summary>
    ''' Copies the dialog result onto the main item, including a new GUID taken from
    ''' ChaveSMobileItem, and then converts the selected add-ons into MesaItems.
    ''' </summary>
    Private Function GetItensFromCombo(combo As ComboSelecionado, item As MesaItem) As List(Of MesaItem)
        item.Acompanhamentos = combo.ItemPrincipal.Acompanhamentos
        item.PrecoVendido = CDbl(combo.ItemPrincipal.Preco)
        item.Observacao = combo.ItemPrincipal.ObservacaoItem
        item.GUIDItem = combo.ItemPrincipal.ChaveSMobileItem
        item.tipo_faturamento = combo.ItemPrincipal.tipo_faturamento
        Dim itens As List(Of MesaItem) = BarTouchLancamentoComboManager.PedidoItemToMesaItem(combo.ListaAdicionais)
        For Each adicional As MesaItem In itens
            ' Both fields are cleared for each add-on, so LancarItem looks the add-on up by its
            ' own code and attaches no accompaniments to it.
            listaAcompTemp = Nothing
            adicional.IDMesa = item.IDMesa
            mercadoriaSelecionada = Nothing
            ' The add-on's charge flag comes from the main product's setting, not from the table.
            LancarItem(TipoLancamento.Atual, CStr(adicional.CodigoMercadoria), adicional.QuantidadeVendida, Nothing, adicional.AdicionalMesaItemGUID, adicional.GUIDItem, Not combo.ItemPrincipal.Mercadoria.NaoCobrarTaxaServico)
        Next
        ' The add-on list is stored on the main item so that EditarCombo can later remove these
        ' rows.
        item.Adicionais = itens
        Return itens
    End Function

    ''' <summary>
    ''' Standard notes are matched on the product's group, as the touch screen does. An unloaded
    ''' list counts as no notes.
    ''' </summary>
    Private Function PossuiObservacaoPadrao(mercadoriaBuscada As Mercadoria) As Boolean
        If Not mListaObservacoesPadrao Is Nothing Then
            ' One matching standard note is enough.
            If mListaObservacoesPadrao.Where(Function(c) c.Grupo = mercadoriaBuscada.Grupo).Count > 0 Then
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Only warns and moves focus to txtID when no ID is typed. The caption follows the
    ''' comanda/table search setting, and the caller receives no result.
    ''' </summary>
    Private Sub ValidarEntradaLancamentoItem()
        If String.IsNullOrEmpty(txtID.Text) Then
            Dim mCaption As String = CStr(IIf(MireriaConfig.Vendas_PesquisarPorComanda, "Comanda", "Mesa"))
            MessageBox.Show(Me, $"Digite o número da {mCaption}", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtID.Focus()
            Exit Sub
        End If
    End Sub

#End Region

End Class
