' Handles the buttons, keys and grid events of a touch order-entry form: typing a product code and
' quantity, reading scale barcodes, moving through and editing the launched items, toggling the
' service charge and opening helper dialogs. A product goes from txtMercadoriaPesquisa through
' BuscarMercadoria into mMercadoria and quantidadeVendida, then LancarMercadoria, and
' LimparValoresParaNovoLancamento resets these fields for the next entry. Edits replace an item in
' both mListaItensLancados and dgItensLancados, so the list and grid must be kept in step. Option
' Compare Text makes the string comparisons below ignore letter case.
Option Compare Text

Imports CalraRio.Mireria.Bar.Util
Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria.Util.CustomExtensions

Partial Public Class frmBarTouchLancamento
    Inherits System.Windows.Forms.Form

#Region "SubRotinas"

    ''' <summary>
    ''' Enables or disables the item entry controls as a group; unblocking also enables
    ''' TableLayoutOperacoesBotoes, which the blocking branch leaves as it is.
    ''' </summary>
    Private Sub BloquearLancamentoItens(mBloquear As Boolean)
        If mBloquear Then
            TableLayoutGrupos.Enabled = False
            btnItensDiminuirQuantidade.Enabled = False
            btnItensAdicionarQuantidade.Enabled = False
            btnRemoverTaxaServico.Enabled = False
            btnQuantidadePessoas.Enabled = False
            brnDesconto.Enabled = False
            btnFinalizarPedido.Enabled = False
            txtMercadoriaPesquisa.Enabled = False
            txtQuantidade.Enabled = False
        Else
            TableLayoutGrupos.Enabled = True
            TableLayoutOperacoesBotoes.Enabled = True
            btnItensDiminuirQuantidade.Enabled = True
            btnItensAdicionarQuantidade.Enabled = True
            ' After unblocking, the service-charge button is enabled only when the configuration
            ' flag is on.
            btnRemoverTaxaServico.Enabled = MireriaConfig.Modulos_HabilitarBar10PorCento
            btnQuantidadePessoas.Enabled = True
            brnDesconto.Enabled = True
            btnFinalizarPedido.Enabled = True
            txtMercadoriaPesquisa.Enabled = True
            txtQuantidade.Enabled = True
        End If
    End Sub

#End Region

#Region "Eventos"


#Disable Warning IDE0044 ' Add readonly modifier
#Enable Warning IDE0044 ' Add readonly modifier

    Private Sub btnItensAdicionarQuantidade_Click(sender As Object, e As EventArgs) Handles btnItensAdicionarQuantidade.Click
        AlterarQuantidadeItem(1)
    End Sub

    Private Sub btnItensDiminuirQuantidade_Click(sender As Object, e As EventArgs) Handles btnItensDiminuirQuantidade.Click
        AlterarQuantidadeItem(-1)
    End Sub

    ''' <summary>
    ''' Selects the row above the current one; on the first row it does nothing, with no selection
    ''' it selects row 0, and any exception is swallowed.
    ''' </summary>
    Private Sub btnItensLancadosNavegacaoAnterior_Click(sender As Object, e As EventArgs) Handles btnItensLancadosNavegacaoAnterior.Click
        Try
            If dgItensLancados.RowCount = 0 Then Return
            ' Moving focus to the panel and then the grid takes it out of the entry text boxes,
            ' which raises their Leave handlers in this file if one of them had focus.
            pnControles.Focus()
            dgItensLancados.Focus()
            If dgItensLancados.SelectedRows.Count > 0 Then
                If dgItensLancados.SelectedRows(0).Index - 1 < 0 Then
                Else
                    Me.dgItensLancados.Rows(dgItensLancados.SelectedRows(0).Index - 1).Selected = True
                End If
            Else
                dgItensLancados.Rows(0).Selected = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Selects the row below the current one; on the last row it does nothing, with no selection it
    ''' selects row 0, and any exception is swallowed.
    ''' </summary>
    Private Sub btnItensLancadosNavegacaoProximo_Click(sender As Object, e As EventArgs) Handles btnItensLancadosNavegacaoProximo.Click
        Try
            If dgItensLancados.RowCount = 0 Then Return
            pnControles.Focus()
            dgItensLancados.Focus()
            If dgItensLancados.SelectedRows.Count > 0 Then
                If dgItensLancados.SelectedRows(0).Index + 1 < dgItensLancados.Rows.Count Then
                    Me.dgItensLancados.Rows(dgItensLancados.SelectedRows(0).Index + 1).Selected = True
                End If
            Else
                dgItensLancados.Rows(0).Selected = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnItensCancelaItem_Click(sender As Object, e As EventArgs) Handles btnCancelarItem.Click
        CancelarItem()
    End Sub


    Private Sub txtQuantidade_Leave(sender As Object, e As EventArgs) Handles txtQuantidade.Leave
        LimparValoresParaNovoLancamento()
    End Sub

    ''' <summary>
    ''' Resets the entry state after a launch or when leaving the quantity box, so a stale product
    ''' or scale quantity is never reused.
    ''' </summary>
    Private Sub LimparValoresParaNovoLancamento()
        mMercadoria = Nothing
        quantidadeVendida = 0
        mQuantidadeBalanca = 0
        Balanca.QuantidadeBalanca = 0
        ' The integer 1 is converted to the text "1", the default quantity.
        txtQuantidade.Text = 1
        txtMercadoriaPesquisa.Text = String.Empty
        lblTara.Text = ""
        ' preventeFocusMercadoria is true only while a grid click moves focus, so this reset does
        ' not pull focus back to the search box then.
        If Not preventeFocusMercadoria Then
            txtMercadoriaPesquisa.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter normally moves to the quantity box, which raises the search box Leave handler and runs
    ''' the lookup.
    ''' </summary>
    Private Sub txtMercadoriaPesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles txtMercadoriaPesquisa.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MireriaConfig.Vendas_UsarBalanca Then
                ' With the scale enabled, a 13-character text starting with "2" is launched at
                ' once through the quantity Enter path, skipping the quantity box.
                If txtMercadoriaPesquisa.Text.Length = 13 Then
                    If txtMercadoriaPesquisa.Text.Substring(0, 1) = "2" Then
                        txtQuantidade_KeyDown(sender, e)
                        Exit Sub
                    End If
                End If
            End If
            txtQuantidade.Focus()
        End If
    End Sub

    Private Sub txtQuantidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txtQuantidade.KeyDown
        ' An empty quantity blocks the launch, including the scale-barcode path from the search
        ' box.
        If txtQuantidade.Text = String.Empty Then Return

        If e.KeyCode = Keys.Enter Then
            ValidarLancamentoItem()
        End If
    End Sub


#End Region

#Region "Funções Gerais"
#Enable Warning IDE0044 ' Add readonly modifier

#Enable Warning IDE0044 ' Add readonly modifier

    ''' <summary>
    ''' Looks up the product, launches it with the current quantity if found, then always clears the
    ''' entry; exceptions are logged instead of reaching the event handler.
    ''' </summary>
    Private Sub ValidarLancamentoItem()
        Try
            BuscarMercadoria()

            If mMercadoria IsNot Nothing Then
                LancarMercadoria(mMercadoria, quantidadeVendida)
            End If

            LimparValoresParaNovoLancamento()
        Catch ex As Exception
            LogException.Main(ex, "", True)
        End Try
    End Sub

    ''' <summary>
    ''' Sets mMercadoria and quantidadeVendida from the text boxes; if the code is not numeric or no
    ''' product matches, mMercadoria keeps its current value.
    ''' </summary>
    Private Sub BuscarMercadoria()
        If Not String.IsNullOrEmpty(txtMercadoriaPesquisa.Text) Then
            If txtMercadoriaPesquisa.Text.Split("|").Count > 0 Then
                Dim codigoFormatado As String
                ' The code is whatever follows the last "|": "Cerveja|789" gives "789", and with
                ' no "|" LastIndexOf returns -1, so the whole text is used.
                Dim codigoBarras As String = txtMercadoriaPesquisa.Text.Substring(txtMercadoriaPesquisa.Text.LastIndexOf("|") + 1)
                If IsNumeric(codigoBarras) Then

                    ' CDec raises an exception if the quantity text is not a number.
                    quantidadeVendida = CDec(txtQuantidade.Text)
                    codigoFormatado = codigoBarras
                    If MireriaConfig.Vendas_UsarBalanca Then
                        ' With the scale on, the code used for matching comes from
                        ' Balanca.FormatarCodigo, and the quantity box and quantidadeVendida are
                        ' overwritten with Balanca.QuantidadeBalanca.
                        codigoFormatado = Balanca.FormatarCodigo(codigoBarras, quantidadeVendida)
                        txtQuantidade.Text = Balanca.QuantidadeBalanca.ToString()
                        quantidadeVendida = Balanca.QuantidadeBalanca
                    End If

                    ' Matches on Conversao.GetCodigoPesquisa of each product; when several match,
                    ' the first is used.
                    Dim mercadoriaSelecionada = mListaMercadorias.Where(Function(f) Conversao.GetCodigoPesquisa(f) = codigoFormatado)
                    If mercadoriaSelecionada.Count > 0 Then
                        mMercadoria = mercadoriaSelecionada.FirstOrDefault()
                        ' The tare label is shown only for a positive tare and cleared otherwise.
                        If mMercadoria.balanca_tara > 0 Then
                            lblTara.Text = $"Tara: {mMercadoria.balanca_tara}"
                        Else
                            lblTara.Text = ""
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub btnCancelarPedido_Click(sender As Object, e As EventArgs) Handles btnCancelarPedido.Click
        If MessageBox.Show("Deseja cancelar o lançamento do pedido?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Me.Close()
        End If
    End Sub


    Private Sub btnFinalizarPedido_Click(sender As Object, e As EventArgs) Handles btnFinalizarPedido.Click
        FinalizarPedido()
    End Sub

    Private Sub brnDesconto_Click(sender As Object, e As EventArgs) Handles brnDesconto.Click
        DescontarConvenio()
    End Sub
    Private Sub BotaoGrupoMercadoria1_Load(sender As Object, e As EventArgs) Handles BotaoGrupoMercadoria1.Load

    End Sub


    Private Sub btnFuncoes_Click(sender As Object, e As EventArgs) Handles btnFuncoes.Click
        ' The dialog is modal and disposed once it closes.
        Dim mMenuFiscal2 As New frmMenuFiscal2
        mMenuFiscal2.ShowDialog()
        mMenuFiscal2.Dispose()
    End Sub

    Private Sub btnQuantidadePessoas_Click(sender As Object, e As EventArgs) Handles btnQuantidadePessoas.Click
        ' The keypad starts with the current number of people; only an OK result stores the edited
        ' text and applies it, and the form is disposed either way.
        Dim frmTecladoNumerico As New frmTecladoNumerico(mNumeroPessoas, True)
        If frmTecladoNumerico.ShowDialog() = DialogResult.OK Then

            mNumeroPessoas = frmTecladoNumerico.TextoEditado
            DefinirNumeroPessoas()
        End If
        frmTecladoNumerico.Dispose()
    End Sub


    Private Sub btnCapturarPeso_Click(sender As Object, e As EventArgs)
        GetPesoBalanca()
    End Sub

    ''' <summary>
    ''' Toggles mNaoCobrar10; turning the charge back on needs no check, while turning it off asks
    ''' for a supervisor when configured and stops if that dialog does not return OK.
    ''' </summary>
    Private Sub btnRemoverTaxaServico_Click(sender As Object, e As EventArgs) Handles btnRemoverTaxaServico.Click
        If mNaoCobrar10 Then
            mNaoCobrar10 = False
        Else
            If MireriaConfig.BAR_SolicitarSenhaRemoverTaxaServico Then
                Dim frmSenha = New frmSenhaSupervisor(frmSenhaSupervisor.TipoVendedor.SUPERVISORES, Not MireriaConfig.BAR_SolicitarSenhaRemoverTaxaServico, "Selecione", False)
                If Not (frmSenha.ShowDialog = DialogResult.OK) Then
                    Exit Sub
                End If
            End If
            mNaoCobrar10 = True
        End If

        ' Refreshes the button caption and form totals, then copies the new setting onto the
        ' items.
        AtualizarLegendaRemoverTaxaServico(mNaoCobrar10)

        AtualizarTotaisForm()

        AtualizandoTaxaServicoItens()
    End Sub

    ''' <summary>
    ''' Sets CobrarTaxaServico to the inverse of mNaoCobrar10 on every item in both lists, skipping
    ''' a list that is Nothing.
    ''' </summary>
    Private Sub AtualizandoTaxaServicoItens()
        If mListaItensLancados IsNot Nothing Then
            For Each item In mListaItensLancados
                item.CobrarTaxaServico = If(mNaoCobrar10 = True, False, True)
            Next
        End If
        If mListaItensLancadosMesa IsNot Nothing Then

            For Each item In mListaItensLancadosMesa
                item.CobrarTaxaServico = If(mNaoCobrar10 = True, False, True)
            Next
        End If

    End Sub

    ''' <summary>
    ''' The action depends on the screen type: direct sale launches the call panel, support unblocks
    ''' entry, and any other type does nothing.
    ''' </summary>
    Private Sub btnDesbloquearLancamento_Click(sender As Object, e As EventArgs) Handles btnDesbloquearLancamento.Click
        If mTipoTela = TipoTelaLancamento.VENDA_DIRETA Then
            LancarPainelChamada()
        End If

        If mTipoTela = TipoTelaLancamento.APOIO Then
            DesbloquearLancamento()
        End If
    End Sub

#End Region

#Region "Teclas de Atalho"

    ''' <summary>
    ''' Alt+P opens the call panel; F12 reads the scale weight only when the scale is enabled in the
    ''' configuration.
    ''' </summary>
    Private Sub frmBarTouchLancamento_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        If e.Alt And e.KeyCode = Keys.P Then
            AbrirPainelChamada()
        End If

        If e.KeyCode = Keys.F12 Then
            If MireriaConfig.Vendas_UsarBalanca Then
                GetPesoBalanca()
            End If
        End If
    End Sub

#End Region

#Region "Item Mercadoria"


    ''' <summary>
    ''' The flag is raised only around Focus so that Leave handlers fired by this focus change do
    ''' not send focus back to the search box.
    ''' </summary>
    Private Sub dgItensLancados_MouseClick(sender As Object, e As MouseEventArgs) Handles dgItensLancados.MouseClick
        preventeFocusMercadoria = True
        dgItensLancados.Focus()
        preventeFocusMercadoria = False
    End Sub

    ''' <summary>
    ''' Reads the item key from the clicked row's "guiditem" cell and opens it for editing;
    ''' exceptions from editing are swallowed.
    ''' </summary>
    Private Sub dgItensLancados_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgItensLancados.CellContentDoubleClick
        Dim guidItemEditado As String = dgItensLancados.Rows(e.RowIndex).Cells("guiditem").Value
        Try
            EditarItem(guidItemEditado, 0, False)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Works on a clone of the item found by ChaveSMobileItem, so the stored item stays unchanged
    ''' until AtualizarItemEditado replaces it; an unknown key gives Nothing and the method does
    ''' nothing.
    ''' </summary>
    Private Sub EditarItem(ByVal guidItemEditado As String, ByVal quantidade As Double, ByVal atualizarQuantidades As Boolean)

        Dim itemEditado As PedidoItem = mListaItensLancados.Where(Function(f) f.ChaveSMobileItem = guidItemEditado)?.FirstOrDefault?.Clone
        Dim listaAdicionaisEditados As New List(Of String)
        ' Add-ons are the items whose AdicionalMesaItemGUID equals the edited key; their keys are
        ' collected before anything is removed.
        listaAdicionaisEditados.AddRange(mListaItensLancados.Where(Function(f) f.AdicionalMesaItemGUID = guidItemEditado).Select(Function(e) e.ChaveSMobileItem).ToList)
        If itemEditado IsNot Nothing Then
            ' Returns without editing when the product has no accompaniments, does not ask for
            ' add-ons, has tipo_combo 1 and has no default observations.
            If itemEditado.Mercadoria.TemAcompanhamento = False And
            itemEditado.Mercadoria.PerguntarAdicional = False And
            itemEditado.Mercadoria.tipo_combo = 1 And
            PossuiObservacoesPadrao(itemEditado.Mercadoria) = False Then
                Exit Sub
            End If

            ' When asked, adds the quantity delta to every accompaniment and add-on: a delta of 1
            ' turns an accompaniment quantity of 2 into 3.
            If atualizarQuantidades Then
                For Each acompanhamento In itemEditado.Acompanhamentos
                    acompanhamento.Quantidade += quantidade
                Next
                For Each adicional In itemEditado.Adicionais
                    adicional.QuantidadeVendida += quantidade
                Next
            End If

            Dim listaAdicionais As List(Of PedidoItem) = SelecionarCombo(itemEditado)

            AtualizarItemEditado(guidItemEditado, listaAdicionaisEditados, itemEditado, listaAdicionais)
        End If
    End Sub

    ''' <summary>
    ''' Removes the old grid rows before the list entries, then appends the edited item and the
    ''' add-ons returned by SelecionarCombo at the end of the grid, so an edited item moves to the
    ''' bottom.
    ''' </summary>
    Private Sub AtualizarItemEditado(guidItemEditado As String, listaAdicionaisEditados As List(Of String), itemEditado As PedidoItem, listaItensAdicionais As List(Of PedidoItem))
        RemovendoItensLancadosDatagrid(guidItemEditado, listaAdicionaisEditados)
        RemovendoItensLancados(guidItemEditado, itemEditado, listaAdicionaisEditados)
        mListaItensLancados.Add(itemEditado)

        AdicionarItemDataGrid(itemEditado, False)
        listaItensAdicionais.ForEach(Sub(d) AdicionarItemDataGrid(d, False))
        AtualizarTotaisForm()
    End Sub

    ''' <summary>
    ''' Removes each collected add-on by key, then the item itself, then the first item whose
    ''' AdicionalMesaItemGUID equals the edited item's parent_guid.
    ''' </summary>
    Private Sub RemovendoItensLancados(guidItemEditado As String, itemEditado As PedidoItem, listaAdicionaisEditados As List(Of String))
        For Each adicional In listaAdicionaisEditados
            'Local
            Dim itemExcluidoLocalAdicional As PedidoItem = mListaItensLancados.Where(Function(f) f.ChaveSMobileItem = adicional).FirstOrDefault
            mListaItensLancados.Remove(itemExcluidoLocalAdicional)
        Next
        Dim itemExcluidoLocal As PedidoItem = mListaItensLancados.Where(Function(f) f.ChaveSMobileItem = guidItemEditado).FirstOrDefault
        If itemExcluidoLocal IsNot Nothing Then
            mListaItensLancados.Remove(itemExcluidoLocal)
        End If

        Dim itemExcluidoLocalCorrecaoAdicional As PedidoItem = mListaItensLancados.Where(Function(f) f.AdicionalMesaItemGUID = itemEditado.parent_guid).FirstOrDefault
        If itemExcluidoLocalCorrecaoAdicional IsNot Nothing Then
            mListaItensLancados.Remove(itemExcluidoLocalCorrecaoAdicional)
        End If
    End Sub

    Private Sub RemovendoItensLancadosDatagrid(guidItemEditado As String, listaAdicionaisEditados As List(Of String))
        ' The item key is matched against the cell at index 8, so that column must hold
        ' ChaveSMobileItem for the row to be found.
        Dim linhaItem = (From linha As DataGridViewRow In dgItensLancados.Rows Where linha.Cells(8).Value = guidItemEditado).FirstOrDefault
        dgItensLancados.Rows.Remove(linhaItem)
        For Each adicional In listaAdicionaisEditados
            Dim linhaAdicional = (From linha As DataGridViewRow In dgItensLancados.Rows Where linha.Cells(8).Value = adicional).FirstOrDefault
            ' Add-on rows that are not in the grid are skipped.
            If linhaAdicional IsNot Nothing Then
                dgItensLancados.Rows.Remove(linhaAdicional)

            End If
        Next
    End Sub

    ''' <summary>
    ''' The same scale-barcode test as the Enter handler launches the item at once; any other text
    ''' is only looked up, so the product and tare are set before the quantity is typed.
    ''' </summary>
    Private Sub txtMercadoriaPesquisa_Leave(sender As Object, e As EventArgs) Handles txtMercadoriaPesquisa.Leave

        If MireriaConfig.Vendas_UsarBalanca Then
            If txtMercadoriaPesquisa.Text.Length = 13 Then
                If txtMercadoriaPesquisa.Text.Substring(0, 1) = "2" Then
                    ValidarLancamentoItem()
                    Exit Sub
                End If
            End If
        End If
        BuscarMercadoria()
    End Sub
#End Region

End Class
