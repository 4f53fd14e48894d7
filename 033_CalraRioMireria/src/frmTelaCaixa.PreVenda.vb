Imports Mireria.Configuracao
Imports Mireria.DataManager
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria.Fiscal
Imports CalraRio.Mireria.ViewModels.Util.DataGrid

''' <summary>
''' The pre-sale checkout: a pre-sale (or a quote's sale, by its DAV number) loaded by its number
''' or from the list (F4), its items checked by barcode (when ConferenciaPreVenda_Ativar is on),
''' items entered apart from it, and the sale finished (F9) through frmVendasCaixaFechamento.
''' </summary>
Partial Public Class frmTelaCaixa

    Public Sub New()
        InitializeComponent()
        dgvMercadorias.ContextMenuStrip = menuStripDgvMercadorias
        mPreVendaGrid = New List(Of PreVendaGridRow)
        cbOrigem.SelectedIndex = 0
        tblLayoutConferencia.Visible = MireriaConfig.ConferenciaPreVenda_Ativar
        pnlDicaLancamentoAvulso.Visible = False
        txtConferenciaQuantidade.Text = "1"
        mECF = ECF.GetInstancia()
    End Sub

    ''' <summary>The checkout with a pre-sale (the list's choice) loaded.</summary>
    Public Sub New(preVenda As Modelo.Pedido)
        Me.New()
        CarregarPreVenda(preVenda.ID)
    End Sub

#Region "Pré-venda"

    Private Function GetControlePedido() As ControlePedido
        If mControlePedido Is Nothing Then mControlePedido = New ControlePedido(StringConexaoFactory.GetDefaultStringConnectionRemoto)
        Return mControlePedido
    End Function

    Private Function GetControlePedidoItem() As ControlePedidoItem
        If mControlePedidoItem Is Nothing Then mControlePedidoItem = New ControlePedidoItem(StringConexaoFactory.GetDefaultStringConnectionRemoto)
        Return mControlePedidoItem
    End Function

    Private Function GetControleMercadoria() As ControleMercadoria
        If mControleMercadoria Is Nothing Then mControleMercadoria = New ControleMercadoria(StringConexaoFactory.GetDefaultStringConnectionLocal)
        Return mControleMercadoria
    End Function

    ''' <summary>The pre-sale of the number typed, by the origin chosen (its pre-sale or DAV number).</summary>
    Private Sub PesquisarPreVenda()
        Dim numero As Integer
        If Not Integer.TryParse(txtPesquisarCodigo.Text.Trim(), numero) OrElse numero = 0 Then
            MessageBox.Show("Informe o número da pré-venda.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Dim encontradas As List(Of Modelo.Pedido)
        If frmListaPreVendasPDV.PreVendasDoBackOffice() Then
            If mCampo = "NumeroDav" Then
                encontradas = BriveVo.Requests.ApiPedidos.GetPreVendas(numero_documento:=numero)
            Else
                encontradas = BriveVo.Requests.ApiPedidos.GetPreVendas(numero_pre_venda:=CStr(numero), pre_venda_pdv:=True)
            End If
        Else
            encontradas = GetControlePedido().BuscarAlternativo(mCampo & " = @numero", New Dictionary(Of String, Object) From {{"@numero", numero}})
        End If
        Dim preVenda = If(encontradas.LastOrDefault(Function(p) Not p.cancelado), encontradas.LastOrDefault())
        If preVenda Is Nothing Then
            MessageBox.Show(String.Format("Pré-venda {0} não encontrada.", numero), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        CarregarPreVenda(preVenda.ID)
    End Sub

    ''' <summary>The pre-sale with its client, seller and items (and their products) on the screen.</summary>
    Private Sub CarregarPreVenda(id As Integer)
        Dim preVenda As Modelo.Pedido
        If frmListaPreVendasPDV.PreVendasDoBackOffice() Then
            preVenda = BriveVo.Requests.ApiPedidos.GetVendaCompleta(id, True)
            ' The back office's lines come without their name and amounts: the name is their product's, the amounts their quantity at their price.
            For Each item In If(preVenda?.Itens, New List(Of Modelo.PedidoItem))
                item.DescricaoItem = item.Mercadoria.Descricao
                AtualizarValoresItem(item)
            Next
        Else
            preVenda = GetControlePedido().BuscarById(id)
            If preVenda IsNot Nothing Then
                preVenda.Itens = GetControlePedidoItem().BuscarByField("PedidoID", id)
                preVenda.Cliente = ControleFactory(Of Modelo.Cliente).GetServer.BuscarById(preVenda.ClienteID)
                preVenda.Vendedor = ControleFactory(Of Modelo.Vendedor).GetLocal.BuscarById(preVenda.VendedorID)
            End If
        End If
        If preVenda Is Nothing Then
            MessageBox.Show(String.Format("Pré-venda {0} não encontrada.", id), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If preVenda.cancelado Then
            MessageBox.Show(String.Format("A pré-venda {0} está cancelada.", preVenda.PreVendaNumero), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        mVenda = preVenda
        mIDPedido = preVenda.ID
        mCodigoVenda = preVenda.PreVendaNumero
        mVendaAberta = True
        mVendaPreVendaPDV = preVenda.PreVenda
        mDescontoValorPedido = preVenda.DescontoValor
        _lancamentoAvulso = False
        pnlDicaLancamentoAvulso.Visible = False
        mPreVendaGrid = New List(Of PreVendaGridRow)
        For Each item In If(preVenda.Itens, New List(Of Modelo.PedidoItem)).Where(Function(i) Not i.Cancelado)
            If item.Mercadoria Is Nothing Then item.Mercadoria = ControleFactory(Of Modelo.Mercadoria).GetLocal.BuscarById(item.MercadoriaID)
            mPreVendaGrid.Add(New PreVendaGridRow(item))
        Next

        lbCodigoPedido.Text = CStr(preVenda.PreVendaNumero)
        lbDataVenda.Text = preVenda.DataVenda.ToShortDateString()
        lbHoraVenda.Text = preVenda.HoraVenda.ToShortTimeString()
        lbNomeCliente.Text = If(preVenda.Cliente?.NomeFantasia, "")
        lbVendedor.Text = If(preVenda.Vendedor?.Nome, "")
        AtualizarGrid()
        If tblLayoutConferencia.Visible Then txtConferenciaCodigoBarras.Focus()
    End Sub

    Private Sub AtualizarGrid()
        dgvMercadorias.DataSource = Nothing
        dgvMercadorias.DataSource = mPreVendaGrid.ToList()
        LinhaGridUtil(Of PreVendaGridRow).DefineColumnsLayout(dgvMercadorias)
        If dgvMercadorias.Columns("Conferido") IsNot Nothing Then dgvMercadorias.Columns("Conferido").Visible = MireriaConfig.ConferenciaPreVenda_Ativar
        LinhaGridUtil(Of PreVendaGridRow).SetCellsLayoutPromocaoPreVenda(dgvMercadorias)

        Dim itens = mPreVendaGrid.Select(Function(r) r.PedidoItem).ToList()
        Dim subTotal = itens.Sum(Function(i) i.Total)
        Dim acrescimo = If(mVenda Is Nothing, 0D, mVenda.ValorAcrescimoItens)
        txtItens.Text = CStr(itens.Count)
        txtVolumes.Text = itens.Sum(Function(i) i.Quantidade).ToString("F3")
        txtValorSubTotal.Text = subTotal.ToString("N2")
        txtDescontoValor.Text = mDescontoValorPedido.ToString("N2")
        txtDescontoPerc.Text = If(subTotal > 0, mDescontoValorPedido / subTotal * 100, 0D).ToString("N2")
        txtAcrescimoValor.Text = acrescimo.ToString("N2")
        txtValorTotal.Text = (subTotal - mDescontoValorPedido + acrescimo).ToString("N2")
    End Sub

    ''' <summary>The line's amounts after its quantity or price changed.</summary>
    Private Shared Sub AtualizarValoresItem(item As Modelo.PedidoItem)
        item.QuantidadeTruncada = item.Quantidade
        item.SubTotal = Math.Round(item.Quantidade * item.Preco, 2)
        item.NFCe_ValorProd = item.SubTotal
        If item.PrecoCupomFiscal = 0 Then item.PrecoCupomFiscal = item.Preco
    End Sub

#End Region

#Region "Conferência"

    ''' <summary>A product of the catalogue by its barcode, else by its code.</summary>
    Private Function BuscarMercadoria(codigo As String) As Modelo.Mercadoria
        Dim mercadoria = GetControleMercadoria().BuscarByField("CodigoBarra", codigo).FirstOrDefault()
        Dim id As Integer
        If mercadoria Is Nothing AndAlso Integer.TryParse(codigo, id) Then mercadoria = GetControleMercadoria().BuscarById(id)
        Return mercadoria
    End Function

    ''' <summary>
    ''' The barcode read counts the quantity typed on the pre-sale's item; a product the pre-sale
    ''' does not hold is refused, or entered apart from it when the operator says so.
    ''' </summary>
    Private Sub ConferirMercadoria()
        Dim codigo = txtConferenciaCodigoBarras.Text.Trim()
        If codigo = String.Empty Then Exit Sub
        txtConferenciaCodigoBarras.Text = String.Empty
        Try
            If Not mVendaAberta Then
                MessageBox.Show("Carregue uma pré-venda para conferir.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Dim quantidade As Decimal
            If Not Decimal.TryParse(txtConferenciaQuantidade.Text, quantidade) OrElse quantidade <= 0 Then quantidade = 1D

            Dim mercadoria = BuscarMercadoria(codigo)
            If mercadoria Is Nothing Then
                MessageBox.Show(String.Format("Mercadoria {0} não encontrada.", codigo), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Dim linhas = mPreVendaGrid.Where(Function(r) Not r.Avulso AndAlso r.PedidoItem.MercadoriaID = mercadoria.ID).ToList()
            If linhas.Count = 0 Then
                If MessageBox.Show(String.Format("A mercadoria {0} não pertence à pré-venda. Deseja fazer o lançamento avulso?", mercadoria.Descricao), "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    LancarAvulso(mercadoria, codigo, quantidade)
                End If
                Exit Sub
            End If

            mVendaItem = If(linhas.FirstOrDefault(Function(r) r.QuantidadeConferida < r.PedidoItem.Quantidade), linhas.Last())
            mVendaItem.QuantidadeConferida += quantidade
            AtualizarGrid()
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            txtConferenciaQuantidade.Text = "1"
        End Try
    End Sub

    ''' <summary>An item apart from the pre-sale, at the product's price, shown in the group of its own.</summary>
    Private Sub LancarAvulso(mercadoria As Modelo.Mercadoria, codigo As String, quantidade As Decimal)
        Dim item As New Modelo.PedidoItem With {
            .MercadoriaID = mercadoria.ID, .DescricaoItem = mercadoria.Descricao, .Quantidade = quantidade,
            .Preco = mercadoria.PrecoVenda, .PrecoBruto = mercadoria.PrecoVenda, .PrecoCupomFiscal = mercadoria.PrecoVenda,
            .Mercadoria = mercadoria, .DataHoraDigitacao = Now}
        AtualizarValoresItem(item)
        mPreVendaGrid.Add(New PreVendaGridRow(item, True))
        _lancamentoAvulso = True
        pnlDicaLancamentoAvulso.Visible = True
        txtLancamentoAvulsoPesquisa.Text = codigo
        txtLancamentoAvulsoQuantidade.Text = quantidade.ToString("N3")
        txtLancamentoAvulsoPrecoUnitario.Text = item.Preco.ToString("N2")
        txtLancamentoAvulsoTotalItem.Text = item.Total.ToString("N2")
        AtualizarGrid()
    End Sub

    Private Function LinhaSelecionada() As PreVendaGridRow
        If dgvMercadorias.CurrentRow Is Nothing Then Return Nothing
        Return TryCast(dgvMercadorias.CurrentRow.DataBoundItem, PreVendaGridRow)
    End Function

    Private Sub AlterarQuantidade()
        mVendaItem = LinhaSelecionada()
        If mVendaItem Is Nothing Then Exit Sub
        Dim texto = InputBox("Nova quantidade:", "Alterar Quantidade", mVendaItem.PedidoItem.Quantidade.ToString())
        Dim quantidade As Decimal
        If Not Decimal.TryParse(texto, quantidade) OrElse quantidade <= 0 Then Exit Sub
        mVendaItem.PedidoItem.Quantidade = quantidade
        AtualizarValoresItem(mVendaItem.PedidoItem)
        AtualizarGrid()
    End Sub

#End Region

#Region "Finalização"

    ''' <summary>
    ''' F9: the items (the pre-sale's and those entered apart) sold on the fiscal printer and paid in
    ''' frmVendasCaixaFechamento, the pre-sale saved as the sale; the pre-sale's number is cleared
    ''' once it is paid. A cancelled payment cancels the coupon and keeps the checkout open.
    ''' </summary>
    Private Sub FinalizarVenda()
        If Not mVendaAberta OrElse mPreVendaGrid.Count = 0 Then
            MessageBox.Show("Nenhuma pré-venda carregada para finalizar.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If MireriaConfig.ConferenciaPreVenda_Ativar AndAlso MireriaConfig.ConferenciaPreVenda_ObrigarConferirTodosItens AndAlso
           mPreVendaGrid.Any(Function(r) r.Status = PreVendaGridRow.StatusConferencia.NaoConferido OrElse r.Status = PreVendaGridRow.StatusConferencia.Divergente) Then
            MessageBox.Show("Existem mercadorias não conferidas ou divergentes.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim indice = 1
        mVenda.Itens = mPreVendaGrid.Select(Function(r) r.PedidoItem).ToList()
        For Each item In mVenda.Itens
            item.Indice = indice
            indice += 1
        Next
        mVenda.ValorSubTotal = mVenda.Itens.Sum(Function(i) i.Total)
        mVenda.ValorTotal = mVenda.ValorSubTotal
        mVenda.DescontoValor = mDescontoValorPedido
        mVenda.PreVenda = False
        ' The checkout's closing starts with no payment: the pre-sale's own (its PDV_PreVenda form)
        ' would take the sale for a pre-sale again.
        mVenda.Pagamentos = New List(Of Modelo.Pagamento)

        If mVenda.Cliente IsNot Nothing Then mECF.AbrirCupomFiscal(mVenda.Cliente) Else mECF.AbrirCupomFiscal()
        For Each item In mVenda.Itens
            Dim vendido = item
            mECF.VenderItem(vendido, False)
        Next

        Using dg As New frmVendasCaixaFechamento(mVenda)
            dg.PreVendaOrigemID = mIDPedido
            If dg.ShowDialog(Me) = DialogResult.OK Then
                mVendaAberta = False
                DialogResult = DialogResult.OK
                Close()
            Else
                mECF.CancelarCupom(True)
            End If
        End Using
    End Sub

    Private Sub AbrirGaveta()
        If Not MireriaConfig.Modulos_SenhaGaveta Then
            mECF.AbrirGaveta()
            Exit Sub
        End If
        Using frmSenha As New frmSenhaSupervisor(frmSenhaSupervisor.TipoVendedor.SUPERVISORES)
            If frmSenha.ShowDialog() = DialogResult.OK Then mECF.AbrirGaveta()
        End Using
    End Sub

    Private Sub AbrirListaPreVendas()
        Using lista As New frmListaPreVendasPDV With {.AbrirTelaCaixa = False}
            If lista.ShowDialog(Me) = DialogResult.OK AndAlso lista.PedidoSelecionado IsNot Nothing Then CarregarPreVenda(lista.PedidoSelecionado.ID)
        End Using
    End Sub

    Private Sub Sair()
        If mVendaAberta AndAlso MessageBox.Show("Deseja sair sem finalizar a pré-venda?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

#End Region

#Region "Eventos"

    Private Sub frmTelaCaixa_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If _suprimirTeclas Then Exit Sub
        _suprimirTeclas = True
        Try
            Select Case e.KeyCode
                Case Keys.F4
                    AbrirListaPreVendas()
                Case Keys.F5
                    Using frm As New frmPesquisa
                        frm.ShowDialog(Me)
                    End Using
                Case Keys.F8
                    AbrirGaveta()
                Case Keys.F9
                    FinalizarVenda()
                Case Keys.F11
                    btnMenuFiscal.PerformClick()
                Case Keys.F12, Keys.Escape
                    Sair()
                Case Else
                    Return
            End Select
            e.Handled = True
            e.SuppressKeyPress = True
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _suprimirTeclas = False
        End Try
    End Sub

    Private Sub btnFinalizar_Click(sender As Object, e As EventArgs) Handles btnFinalizar.Click
        Try
            FinalizarVenda()
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnAbrirGaveta_Click(sender As Object, e As EventArgs) Handles btnAbrirGaveta.Click
        Try
            AbrirGaveta()
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnMenuFiscal_Click(sender As Object, e As EventArgs) Handles btnMenuFiscal.Click
        Using frm As New frmMenuFiscal2
            frm.ShowDialog(Me)
        End Using
    End Sub

    Private Sub btnCalc_Click(sender As Object, e As EventArgs) Handles btnCalc.Click
        Try
            Process.Start("calc")
        Catch ex As Exception
            LogException.Main(ex, "", True)
        End Try
    End Sub

    Private Sub btnFechar_Click(sender As Object, e As EventArgs) Handles btnFechar.Click
        Sair()
    End Sub

    Private Sub barraTitulo_OnCloseClick(sender As Object, e As EventArgs) Handles barraTitulo.OnCloseClick
        Sair()
    End Sub

    Private Sub btnVisualizar_Click(sender As Object, e As EventArgs) Handles btnVisualizar.Click
        Try
            PesquisarPreVenda()
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cbOrigem_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbOrigem.SelectedIndexChanged
        ' VENDA: the pre-sale's number; ORÇAMENTO: the sale's DAV (quote) number.
        mCampo = If(cbOrigem.SelectedIndex = 1, "NumeroDav", "prevenda_numero")
    End Sub

    Private Sub txtPesquisarCodigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPesquisarCodigo.KeyPress
        e.Handled = DigitacaoNumerica.Numeros(e)
    End Sub

    Private Sub txtPesquisarCodigo_KeyUp(sender As Object, e As KeyEventArgs) Handles txtPesquisarCodigo.KeyUp
        If e.KeyCode = Keys.Enter Then btnVisualizar.PerformClick()
    End Sub

    Private Sub txtConferenciaCodigoBarras_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtConferenciaCodigoBarras.KeyPress
        e.Handled = DigitacaoNumerica.NumerosLetras(e, True)
    End Sub

    Private Sub txtConferenciaCodigoBarras_KeyUp(sender As Object, e As KeyEventArgs) Handles txtConferenciaCodigoBarras.KeyUp
        If e.KeyCode <> Keys.Enter Then Exit Sub
        ConferirMercadoria()
        txtConferenciaCodigoBarras.Focus()
    End Sub

    Private Sub txtConferenciaCodigoBarras_Leave(sender As Object, e As EventArgs) Handles txtConferenciaCodigoBarras.Leave
        ' A code typed and left (Tab, a click elsewhere) is checked as Enter checks it.
        ConferirMercadoria()
    End Sub

    Private Sub txtConferenciaQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtConferenciaQuantidade.KeyPress
        e.Handled = DigitacaoNumerica.NumerosComPontuacao(e, txtConferenciaQuantidade.Text)
    End Sub

    Private Sub txtConferenciaQuantidade_KeyUp(sender As Object, e As KeyEventArgs) Handles txtConferenciaQuantidade.KeyUp
        If e.KeyCode = Keys.Enter Then txtConferenciaCodigoBarras.Focus()
    End Sub

    Private Sub MenuItemAlterarQuantidade_Click(sender As Object, e As EventArgs) Handles MenuItemAlterarQuantidade.Click
        AlterarQuantidade()
    End Sub

    Private Sub dgvMercadorias_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMercadorias.CellDoubleClick
        If e.RowIndex >= 0 Then AlterarQuantidade()
    End Sub

    Private Sub MenuItemExcluirItem_Click(sender As Object, e As EventArgs) Handles MenuItemExcluirItem.Click
        mVendaItem = LinhaSelecionada()
        If mVendaItem Is Nothing Then Exit Sub
        If MessageBox.Show(String.Format("Deseja excluir a mercadoria {0}?", mVendaItem.Mercadoria), "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub
        mPreVendaGrid.Remove(mVendaItem)
        AtualizarGrid()
    End Sub

#End Region

End Class
