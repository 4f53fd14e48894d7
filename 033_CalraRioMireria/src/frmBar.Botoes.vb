Imports Mireria.DataManager.Modelo
Imports CalraRio.Mireria.Fiscal
Imports CalraRio.Mireria.Util

''' <summary>
''' The panel's function keys (the key in each button's caption clicks it, also while the functions
''' panel is hidden), the title's keys (Alt+I, Alt+P, Alt+C, Alt+T, F12) and the buttons whose work the
''' program already holds. Mapa de Vendas (Alt+V) has its work written nowhere and stays unjoined.
''' </summary>
Partial Public Class frmBar

    Private Sub frmBar_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Dim botao As Control = Nothing
        Select Case e.KeyData
            Case Keys.F1 : botao = btnAbrir
            Case Keys.F2 : botao = btnTransferirItens
            Case Keys.F3 : botao = btnConferenciaMesa
            Case Keys.F5 : botao = btnFecharMesa
            Case Keys.F6 : botao = btnCancelarItem
            Case Keys.F7 : botao = btnConsultarPrecos
            Case Keys.F8 : botao = btnAbrirGaveta
            Case Keys.F9 : botao = btnCliente
            Case Keys.F10 : botao = btnVendasDelivery
            Case Keys.F11 : botao = btnFuncoes
            Case Keys.Control Or Keys.A : botao = btnAdiantamento
            Case Keys.Control Or Keys.D : botao = btnDescontoItem
            Case Keys.Control Or Keys.R : botao = btnCancelarMesa
            Case Keys.Control Or Keys.F4 : botao = btnFecharPainel
            Case Keys.Control Or Keys.F5 : botao = btnAtualizarGrids
            Case Keys.Alt Or Keys.A : botao = btnAtualizarCadastros
            Case Keys.Alt Or Keys.D : botao = btnDescontoConvenio
            Case Keys.Alt Or Keys.E : botao = btnRemoverTaxaServico
            Case Keys.Alt Or Keys.F : botao = btnFechamentoInterativoStatus
            Case Keys.Alt Or Keys.J : botao = btnManipular
            Case Keys.Alt Or Keys.L : botao = btnLacrarMesa
            Case Keys.Alt Or Keys.M : botao = btnMesasAbertas
            Case Keys.Alt Or Keys.R : botao = btnReimprimirMesa
            Case Keys.Alt Or Keys.S : botao = btnSolicitarFechamento
            Case Keys.Alt Or Keys.V : botao = btnMapaVenda
            Case Keys.Alt Or Keys.I : AbrirTela(New frmBarLancamento())
            Case Keys.Alt Or Keys.P : AbrirTela(New frmPainelChamadaLancar())
            Case Keys.Alt Or Keys.C : AbrirTela(New frmCozinha())
            Case Keys.Alt Or Keys.T : InformarTara()
            Case Keys.F12 : If txtQuantidade.Enabled Then RegistrarItemWorker(e)
            Case Else : Return
        End Select
        e.Handled = True
        e.SuppressKeyPress = True
        If botao IsNot Nothing Then InvokeOnClick(botao, EventArgs.Empty)
    End Sub

    ''' <summary>The title's keys: Alt+I the launch screen, Alt+P the call launcher, Alt+C the kitchen panel, over the panel.</summary>
    Private Sub AbrirTela(tela As Form)
        Using tela
            tela.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>Alt+T: the scale's tare in grams (typed, or read with F12), taken off the next product sold by weight.</summary>
    Private Sub InformarTara()
        Using frm As New frmBarDescontoTara(True)
            If frm.ShowDialog(Me) = DialogResult.OK Then txtTara.Text = frm.txtDescontoBalanca.Text
        End Using
    End Sub

    ''' <summary>F11: the functions panel shown or hidden.</summary>
    Private Sub btnFuncoes_Click(sender As Object, e As EventArgs) Handles btnFuncoes.Click
        pnlFuncoes.Visible = Not pnlFuncoes.Visible
    End Sub

    ''' <summary>F2: the table's items (and its advances) go to the table asked for (opened if free), marked with their table of origin.</summary>
    Private Sub btnTransferirItens_Click(sender As Object, e As EventArgs) Handles btnTransferirItens.Click
        Dim origem = GetMesa(), destino As Integer
        If origem Is Nothing OrElse Not Integer.TryParse(InputBox("Mesa de destino", STR_MESA), destino) OrElse destino <= 0 OrElse destino = origem.ID Then Return
        If GetMesaByNumero(destino) Is Nothing Then GetControleMesa().Inserir(New Mesa With {.ID = destino, .COOGerencial = "", .NomeAtendimento = origem.NomeAtendimento,
            .CodigoAtendimento = origem.CodigoAtendimento, .DataHoraUltimoItem = Date.Now}, True)
        For Each item In origem.Itens
            item.NumeroMesaOrigem = origem.ID
            item.IDMesa = destino
            GetControleMesaItem().Atualizar(item)
        Next
        For Each adiantamento In GetAdiantamentos(origem.ID)
            adiantamento.PedidoID = destino
            GetControleMesaAdiantamento().Atualizar(adiantamento)
        Next
        GetControleMesa().Deletar($"ID={origem.ID}")
        ZerarControleMesa(CStr(origem.ID))
        AtualizarMesaTransferida(destino)
        CacheAtualizarMesas(CStr(destino))
    End Sub

    ''' <summary>F3: the table's check printed (frmConferenciaMesa, on the table shown).</summary>
    Private Sub btnConferenciaMesa_Click(sender As Object, e As EventArgs) Handles btnConferenciaMesa.Click
        If _numeroMesaAtual = 0 Then Return
        Using frm As New frmConferenciaMesa()
            frm.FiltroMesa.Value = _numeroMesaAtual
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>F9: the table's client chosen (frmBarSelecionarCliente) and shown in its header.</summary>
    Private Sub btnCliente_Click(sender As Object, e As EventArgs) Handles btnCliente.Click
        Dim mesa = GetMesa()
        If mesa Is Nothing Then Return
        Using frm As New frmBarSelecionarCliente()
            If frm.ShowDialog(Me) <> DialogResult.OK OrElse frm.Cliente Is Nothing Then Return
            mesa.CodigoCliente = frm.Cliente.ID
            mesa.NomeCliente = frm.Cliente.NomeFantasia
        End Using
        GetControleMesa().Atualizar(mesa)
        AtualizarExibicaoMesa(CStr(mesa.ID))
    End Sub

    ''' <summary>F7: a product's price by its code.</summary>
    Private Sub btnConsultarPrecos_Click(sender As Object, e As EventArgs) Handles btnConsultarPrecos.Click
        Dim codigo As Integer
        If Not Integer.TryParse(InputBox("Código da mercadoria", "Consulta de preço"), codigo) Then Return
        Dim mercadoria = GetControleMercadoria().BuscarById(codigo)
        If mercadoria Is Nothing Then
            MessageBox.Show("Mercadoria não localizada", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            MessageBox.Show($"{mercadoria.Descricao}{vbCrLf}{mercadoria.PrecoVenda:N2}", "Consulta de preço", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>F8: the drawer opened through the printer, after a supervisor's password where Modulos_SenhaGaveta asks for it.</summary>
    Private Sub btnAbrirGaveta_Click(sender As Object, e As EventArgs) Handles btnAbrirGaveta.Click
        Try
            If MireriaConfig.Modulos_SenhaGaveta Then
                Using frmSenha As New frmSenhaSupervisor(frmSenhaSupervisor.TipoVendedor.SUPERVISORES)
                    If frmSenha.ShowDialog(Me) <> DialogResult.OK Then Return
                End Using
            End If
            ECF.GetInstancia.AbrirGaveta()
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>Alt+L: the table's bill request and seal withdrawn; it takes launches again.</summary>
    Private Sub btnLacrarMesa_Click(sender As Object, e As EventArgs) Handles btnLacrarMesa.Click
        Dim mesa = GetMesa()
        If mesa Is Nothing Then Return
        mesa.SolicitadoConferencia = False
        mesa.Lacrar = False
        GetControleMesa().Atualizar(mesa)
        AtualizarExibicaoMesa(CStr(mesa.ID))
    End Sub

    ''' <summary>Alt+R: the table's items sent again to their sectors' printers (bar/kitchen).</summary>
    Private Sub btnReimprimirMesa_Click(sender As Object, e As EventArgs) Handles btnReimprimirMesa.Click
        Dim mesa = GetMesa()
        If mesa Is Nothing Then Return
        Dim itens = mesa.Itens.Where(Function(i) Not i.Cancelado).ToList()
        itens.ForEach(Sub(i) i.ListaSetoresImpressao = Bar.Impressoes.GerenciadorSetoresImpressao.GetSetor(i.CodigoMercadoria))
        Bar.Impressoes.GerenciadorSetoresImpressao.ImprimirSetores(itens, False, "Reimpressão")
    End Sub

    ''' <summary>Ctrl+R: the table cancelled with the cancelling password (frmBarSenhaCancelamento); its items and advances go with it.</summary>
    Private Sub btnCancelarMesa_Click(sender As Object, e As EventArgs) Handles btnCancelarMesa.Click
        If _numeroMesaAtual = 0 Then Return
        Using frm As New frmBarSenhaCancelamento(True, True, STR_MESA)
            If frm.ShowDialog(Me) <> DialogResult.OK Then Return
        End Using
        Dim numero = _numeroMesaAtual
        GetControleMesaAdiantamento().Deletar($"PedidoID={numero}")
        GetControleMesaItem().Deletar($"IDMesa={numero}")
        GetControleMesa().Deletar($"ID={numero}")
        ZerarControleMesa(CStr(numero))
    End Sub

    ''' <summary>Ctrl+F5: the tiles read again from the database.</summary>
    Private Sub btnAtualizarGrids_Click(sender As Object, e As EventArgs) Handles btnAtualizarGrids.Click
        AtualizarMesas()
    End Sub

    Private Sub btnFecharPainel_Click(sender As Object, e As EventArgs) Handles btnFecharPainel.Click
        Close()
    End Sub

    ''' <summary>
    ''' F6: the items checked in the grid (else the one selected) cancelled with the cancelling password and
    ''' a reason (frmBarSenhaCancelamento), their add-ons with them; left unprinted, so that the print
    ''' manager sends their cancellation slip.
    ''' </summary>
    Private Sub btnCancelarItem_Click(sender As Object, e As EventArgs) Handles btnCancelarItem.Click
        Dim itens = CType(MesaItensBindingSource.DataSource, List(Of MesaItem)).Where(Function(i) i.Selecionado AndAlso Not i.Cancelado).ToList()
        Dim atual = TryCast(MesaItensDataGridView.CurrentRow?.DataBoundItem, MesaItem)
        If itens.Count = 0 AndAlso atual IsNot Nothing AndAlso Not atual.Cancelado Then itens.Add(atual)
        If itens.Count = 0 Then Return
        Using frm As New frmBarSenhaCancelamento(MireriaConfig.BAR_ViaCancelamentoItem, MireriaConfig.Vendas_SolicitarSenhaCancelarVendaItem, "CancelarItem")
            If frm.ShowDialog(Me) <> DialogResult.OK Then Return
            For Each item In itens
                item.Cancelado = True
                item.Selecionado = False
                item.Impresso = False
                item.QuantidadeCancelada = item.QuantidadeVendida
                item.CancelamentoUsuario = frm.cbLogin.Text
                item.CancelamentoMotivo = frm.MotivoCancelamento
                item.CancelamentoDataHora = Date.Now
                GetControleMesaItem().Atualizar(item)
                Bar.Util.Util_RotinasBar.CancelarAdicionaisItem(item)
            Next
        End Using
        AtualizarExibicaoMesa(CStr(_numeroMesaAtual))
    End Sub

    ''' <summary>Alt+E: the table's service fee removed, or charged again (Mesa.NaoCobrar10, which F5 reads).</summary>
    Private Sub btnRemoverTaxaServico_Click(sender As Object, e As EventArgs) Handles btnRemoverTaxaServico.Click
        Dim mesa = GetMesa()
        If mesa Is Nothing Then Return
        mesa.NaoCobrar10 = Not mesa.NaoCobrar10
        GetControleMesa().Atualizar(mesa)
        AtualizarExibicaoMesa(CStr(mesa.ID))
    End Sub

    ''' <summary>Alt+D: the agreement discount, a percentage typed on the keypad, on the table's items that take it (Mesa.Desconto).</summary>
    Private Sub btnDescontoConvenio_Click(sender As Object, e As EventArgs) Handles btnDescontoConvenio.Click
        Dim mesa = GetMesa(), percentual As Decimal
        If mesa Is Nothing Then Return
        Using teclado As New frmTecladoNumerico(CStr(mesa.Desconto), True)
            If teclado.ShowDialog(Me) <> DialogResult.OK OrElse Not Decimal.TryParse(teclado.TextoEditado, percentual) OrElse percentual < 0 OrElse percentual > 100 Then Return
        End Using
        mesa.Desconto = percentual
        GetControleMesa().Atualizar(mesa)
        AtualizarExibicaoMesa(CStr(mesa.ID))
    End Sub

    ''' <summary>Alt+S: the table's bill asked for; the print manager prints its check and seals it (Alt+L withdraws it).</summary>
    Private Sub btnSolicitarFechamento_Click(sender As Object, e As EventArgs) Handles btnSolicitarFechamento.Click
        Dim mesa = GetMesa()
        If mesa Is Nothing Then Return
        mesa.SolicitadoConferencia = True
        If Sessao.VendedorLogado IsNot Nothing Then mesa.SolicitadoConferenciaAtendenteID = Sessao.VendedorLogado.ID
        GetControleMesa().Atualizar(mesa)
    End Sub

    ''' <summary>
    ''' Alt+J: the table typed in joins the one shown. Both carry one group number (the shown one's, else
    ''' its number), which their tiles show, and F5 receives the group together.
    ''' </summary>
    Private Sub btnManipular_Click(sender As Object, e As EventArgs) Handles btnManipular.Click
        Dim mesa = GetMesa(), numero As Integer
        If mesa Is Nothing OrElse Not Integer.TryParse(InputBox("Mesa a juntar", STR_MESA), numero) Then Return
        Dim outra = GetMesaByNumero(numero)
        If outra Is Nothing OrElse outra.ID = mesa.ID Then Return
        If mesa.NumeroAgrupamento = 0 Then mesa.NumeroAgrupamento = CShort(mesa.ID)
        outra.NumeroAgrupamento = mesa.NumeroAgrupamento
        GetControleMesa().Atualizar(mesa)
        GetControleMesa().Atualizar(outra)
        GetControleMesa(outra.ID, True).NumeroAgrupamento = outra.NumeroAgrupamento
        AtualizarExibicaoMesa(CStr(mesa.ID))
    End Sub

    ''' <summary>Alt+A: the registrations read again from the back office, on the program's one update thread.</summary>
    Private Sub btnAtualizarCadastros_Click(sender As Object, e As EventArgs) Handles btnAtualizarCadastros.Click
        frmPrincipal.IniciarAtualizacaoCadastros(Me)
    End Sub

    ''' <summary>F10: a delivery sale (frmBarDelivery).</summary>
    Private Sub btnVendasDelivery_Click(sender As Object, e As EventArgs) Handles btnVendasDelivery.Click
        Using frm As New frmBarDelivery(TipoFormularioLancamento.Delivery)
            frm.ShowDialog(Me)
        End Using
    End Sub

End Class
