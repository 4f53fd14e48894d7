Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports Mireria.Configuracao
Imports CalraRio.Mireria.Util
Imports System.Windows.Forms.DataGridViewSelectedRowCollection

Partial Public Class frmBarTouchLancamento
    Inherits System.Windows.Forms.Form

#Region "Declaração de Variáveis"
    'Declaração de Variáveis para os Itens lançado

    'Declaração da variaveis Globais que armazenaram os totais 

    'Declaração das Variaveis de bloqueios 


    'Declaração da Variavel para o tipo da tela

#End Region

#Region "Declaração das Funções e Metodos"

    ''' <summary>
    ''' Verificar do Estoque disponível da mercadoria 
    ''' </summary>
    Private Function VerificarEstoqueMercadoria(ByVal mPedidoItem As PedidoItem) As Boolean
        'Verificar se o lançamento é para a Venda Direta 
        If (mTipoTela = TipoTelaLancamento.VENDA_DIRETA) Then
            ' Direct sales skip the stock check entirely.
            Return True
        End If

        'Verificar se a mercadoria não controlar estoque 
        Dim mMercadoria = mPedidoItem.Mercadoria
        ' The item may arrive without its product loaded, so it is fetched by ID to read
        ' NaoControlarEstoque.
        If (mPedidoItem.Mercadoria Is Nothing) Then
            mMercadoria = GetControleMercadoria().BuscarById(mPedidoItem.MercadoriaID)
        End If
        If (mMercadoria.NaoControlarEstoque) Then
            Return True
        End If

        If (MireRiaConfig.BAR_BloquearEstoque) Then
            Dim QuantidadeVendida As Double = 0
            ' Sums every non-cancelled table item of this product, with no table filter, so items
            ' on all open tables count against the stock.
            Dim mListaMesaItem = GetControleMesaItem().BuscarByWhere($"{NameOf(mPedidoItem.CodigoMercadoria)}={mPedidoItem.MercadoriaID} AND {NameOf(mPedidoItem.Cancelado)}=0")

            For Each mItensVendidos In mListaMesaItem
                QuantidadeVendida += mItensVendidos.QuantidadeVendida
            Next

            ' The item being added is counted too, so the comparison is against the quantity after
            ' it.
            QuantidadeVendida += mPedidoItem.Quantidade

            Dim mMercadoriaLojaEstoque As MercadoriaLoja
            Try
                ' The remote store stock is read unless the system is offline, and any failure
                ' there falls back to the local store stock.
                If Not Informacoes.SistemaOFFLINE Then
                    mMercadoriaLojaEstoque = GetControleMercadoriaLojaRemoto().BuscarByWhere($"Loja='{Sessao.VendedorLogado.Loja}' AND MercadoriaCodigo={mPedidoItem.MercadoriaID}").FirstOrDefault
                Else
                    mMercadoriaLojaEstoque = GetControleMercadoriaLoja().BuscarByWhere($"Loja='{Sessao.VendedorLogado.Loja}' AND MercadoriaCodigo={mPedidoItem.MercadoriaID}").FirstOrDefault
                End If
            Catch ex As Exception
                mMercadoriaLojaEstoque = GetControleMercadoriaLoja().BuscarByWhere($"Loja='{Sessao.VendedorLogado.Loja}' AND MercadoriaCodigo={mPedidoItem.MercadoriaID}").FirstOrDefault
            End Try
            ' A product with no stock row in the store has no stock to sell.
            Dim mEstoque As Double = If(mMercadoriaLojaEstoque Is Nothing, 0, mMercadoriaLojaEstoque.Estoque)

            If QuantidadeVendida > mEstoque Then

                Dim mQuantidadeDisponivel As Decimal
                ' Stock left before this item, floored at zero. Example: stock 10, other open
                ' items 8, this item 3 gives 11 > 10, so available = 10 - (11 - 3) = 2.
                mQuantidadeDisponivel = CDec(mEstoque - (QuantidadeVendida - mPedidoItem.Quantidade))
                If mQuantidadeDisponivel < 0 Then
                    mQuantidadeDisponivel = 0
                End If

                ' The loop re-shows the warning until OK is chosen, and Cancel is the default
                ' button, so Enter alone never dismisses it; the item is refused either way.
                While (MessageBox.Show(Me, $"A mercadoria não pode ser vendida pois não existe quantidade suficiente no estoque!. Quantidade disponível:{mQuantidadeDisponivel}", "Aviso", MessageBoxButtons.OKCancel, MessageBoxIcon.Error, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.OK)
                End While
                Return False
            Else
                Return True
            End If

        End If

        Return True
    End Function

    Private Sub DefinirAtendente()
        If (mAtendenteID > 0) Then
            If (String.IsNullOrEmpty(mAtendenteNome)) Then
                Dim mAtendente = ControleVendedor().BuscarById(mAtendenteID)
                If (mAtendente IsNot Nothing) Then mAtendenteNome = mAtendente.Nome
            End If
        End If
    End Sub

#Region "Funções e Metodos do DataGridView"

    ''' <summary>
    ''' Método para adicionar os itens ao datagrid 
    ''' </summary>
    Private Sub AdicionarItemDataGrid(ByVal mItemLancado As PedidoItem, Optional ByVal itemJaLancadoNaMesa As Boolean = False)
        ' Column layout shared by both grids: 0 ID, 1 MercadoriaID, 2 code, 3 description, 4
        ' quantity, 5 price, 6 total, 7 cancelled, 8 ChaveSMobileItem.
        Dim mDataGridView As DataGridView
        ' The line's total (Total is SubTotal less its discount) from its quantity and price.
        mItemLancado.SubTotal = mItemLancado.Quantidade * mItemLancado.Preco


        'Verifica se o Item ja esta lançado em alguma mesas e passa as variaveis para os respectivos data grid
        If itemJaLancadoNaMesa = True Then
            mDataGridView = dgItensMesa
        Else
            mDataGridView = dgItensLancados
        End If


        'Verificar se o item ja existe na lista de itens
        Dim mRow = From linha In mDataGridView.Rows.Cast(Of Object)()
                   Let dgLinha = DirectCast(linha, DataGridViewRow)
                   Where dgLinha.Cells(8).Value = mItemLancado.ChaveSMobileItem
                   Select dgLinha

        ' An existing row is reused only in the new-items grid, when it holds the same line (its
        ' key in cell 8, as a merged line); the table grid always gets a new row.
        If (mRow.Count > 0) And (itemJaLancadoNaMesa = False) Then
            mRow.FirstOrDefault.Cells(4).Value = mItemLancado.Quantidade
            mRow.FirstOrDefault.Cells(6).Value = mItemLancado.Total
        Else
            'add da lista de mercadorias lançadas nests ambiente 
            mDataGridView.Rows.Add(mItemLancado.ID, mItemLancado.MercadoriaID,
                                   mItemLancado.Mercadoria.Codigo, mItemLancado.DescricaoItem, mItemLancado.Quantidade,
                                   mItemLancado.Preco.ToString("0.00"), mItemLancado.Total.ToString("0.00"), mItemLancado.Cancelado, mItemLancado.ChaveSMobileItem)
        End If

        'Formata para inserir com Itens cancelados
        Dim mLinhaAdd As DataGridViewRow = mDataGridView.Rows(mDataGridView.Rows.GetLastRow(DataGridViewElementStates.Visible))
        ' Cell 7 holds the cancelled flag that drives the row colour.
        DGFormatarItemCancelado(mLinhaAdd, mLinhaAdd.Cells(7).Value)
    End Sub

    ''' <summary>
    ''' Atualiza os totais do formulário 
    ''' </summary>
    Private Sub AtualizarTotaisForm()

        'Limpar as variavel de valores totais 
        GetValoresTotais()

        lbQuantidadeItensLancados.Text = $"Itens:{mQuatidadeItens}"
        lbValorSubTotalItensLancados.Text = mSubTotal.ToString("0.00")
        lbValorDescontoItensLancados.Text = mValorDescontoConcedido.ToString("0.00")
        lbValorServicoItensLancados.Text = mServico.ToString("0.00")
        lbValorTotalItensLancados.Text = mTotal.ToString("0.00")
        lbQuantidadeVolumesItensLancados.Text = mVolumes

        txtComandaMesa.Text = mIDAuxilixarLancamento
    End Sub

    ''' <summary>
    ''' Metodo para somar os totais dos valores 
    ''' </summary>
    Private Sub GetValoresTotais()

        'variavel de totais 
        mSubTotal = 0
        ' All totals are rebuilt from zero on every call, so calling it repeatedly is harmless.
        mTotal = 0
        mVolumes = 0
        mServico = 0
        mVolumes = 0
        mValorDescontoConcedido = 0
        mQuatidadeItens = 0

        'Cria uma Lista de Itens do Lancamento 
        Dim mListaItemMesa = New List(Of PedidoItem)

        'Criar uma Mesa auxiliar com o Mesa ITEM
        Dim mMesaAux = New Mesa
        mMesaAux.Itens = New List(Of MesaItem)
        ' The percentage goes on the auxiliary table so that DescontoValor is worked out the same
        ' way as for a real table.
        mMesaAux.Desconto = mPercentualDescontoConcedido

        'Converter e adicionar os itens na mesa Auxilixar 
        If (mListaItensLancados IsNot Nothing) Then mMesaAux.Itens.AddRange(Conversao.MercadoriasToItens(mListaItensLancados, False))
        If (mListaItensLancadosMesa IsNot Nothing) Then mMesaAux.Itens.AddRange(Conversao.MercadoriasToItens(mListaItensLancadosMesa, False))

        'abrir uma ação similar a calcular o total da mesa 
        For Each mItemMesa In (From f In mMesaAux.Itens Where Not f.Cancelado).ToList
            mVolumes += CInt(Math.Ceiling(mItemMesa.QuantidadeVendida))
            ' The total is built from ValorItem, and the service amount is taken back out when
            ' service is not charged, so the rate must be set on each item before ValorItem is
            ' read.
            mItemMesa.PercentualServico = Sessao.GetTaxaServico
            ' TipoCalculoItem 1 rounds each item to 2 decimals; any other value uses
            ' Truncar.ValorECF, so totals can differ by a cent between modes.
            If MireRiaConfig.TipoCalculoItem = 1 Then
                mTotal += Math.Round(mItemMesa.ValorItem, 2)
            Else
                mTotal += Truncar.ValorECF(mItemMesa.ValorItem)
            End If

        Next

        'Get o Subtotal
        For Each mItemMesa In (From f In mMesaAux.Itens Where Not f.Cancelado).ToList
            If MireRiaConfig.TipoCalculoItem = 1 Then
                mSubTotal += Math.Round(mItemMesa.PrecoVendido * mItemMesa.QuantidadeVendida, 2)
            Else
                mSubTotal += Truncar.ValorECF(mItemMesa.PrecoVendido * mItemMesa.QuantidadeVendida)
            End If

        Next

        'Valor do Desconto 
        mValorDescontoConcedido = mMesaAux.DescontoValor

        ' Service is shown only when the 10% module is on and not waived; otherwise it is removed
        ' from the total instead.
        If Not mNaoCobrar10 And MireRiaConfig.Modulos_HabilitarBar10PorCento Then
            mServico = mMesaAux.ValorTotalServico
        Else
            mTotal -= mMesaAux.ValorTotalServico
        End If

        ' The discount comes off last, after the service adjustment.
        mTotal -= mValorDescontoConcedido

        'Verifica a quatidade de itens lançados
        mQuatidadeItens += (From item In mMesaAux.Itens Select item.Mercadoria.ID).Distinct().Count()
    End Sub

    ''' <summary>
    ''' incrementa a quantidade do item lançado
    ''' </summary>
    Private Sub AlterarQuantidadeItem(ByVal quantidade As Integer)
        'Declaração das Variaveis 
        Dim codMerc As Integer
        Dim VarQuantidade As Decimal
        Dim mItemDeMesa As String
        Dim mRow As DataGridViewRow = Nothing
        Dim mListaUsada As List(Of PedidoItem)

        'validação 
        If dgItensLancados.SelectedRows.Count = 0 Then Return
        'Obter os valores da linha do DataGrid 
        For i = 0 To 0
            mRow = dgItensLancados.SelectedRows(i)
        Next
        If (mRow IsNot Nothing) Then
            ' Items belonging to a combo are refused here and must be edited through the combo.
            If Not ValidarEdicaoItemNovo(mRow) Then Return
            codMerc = mRow.Cells(1).Value
            VarQuantidade = mRow.Cells(4).Value
            mItemDeMesa = mRow.Cells(8).Value
        End If

        'Validar para que não seja maior do que menor que 1
        If VarQuantidade + quantidade < 1 Then
            MessageBox.Show("Quantidade inválida, a quantidade do item lançado tem que ser maior que zero.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' The item is found by the ChaveSMobileItem stored in cell 8, not by product, so repeated
        ' products stay separate.
        Dim mLancamento = (From l In mListaItensLancados
                           Where l.ChaveSMobileItem = mItemDeMesa).FirstOrDefault

        With mLancamento
            .Quantidade += quantidade
            .SubTotal = .Quantidade * .Preco
        End With
        ' Total is read after the quantity change so the cell shows the new value.
        mRow.Cells(6).Value = mLancamento.Total

        mRow.Cells(4).Value += quantidade

        'Adiciona na edição
        Dim guid_item = mLancamento.guid_item
        ' guid_item falls back to ChaveSMobileItem when it is not set.
        If (IsNothing(guid_item)) Then
            guid_item = mLancamento.ChaveSMobileItem
        End If
        ' The delta is passed, not the new quantity.
        EditarItem(guid_item, quantidade, True)

        'Atualizar os valores 
        AtualizarTotaisForm()
    End Sub

    Private Sub DesbloquearLancamento()
        Try
            If (mLancamentoBloqueado) Then
                ' Unlocking needs a supervisor to confirm; closing the dialog any other way leaves
                ' the table sealed.
                Dim frmSc As New frmSenhaSupervisor(frmSenhaSupervisor.TipoVendedor.SUPERVISORES, False, "Selecione", False)
                If (frmSc.ShowDialog() <> DialogResult.OK) Then
                    Return
                End If

                Try
                    'Altera no banco de dados o cadastro 
                    mLancamentoBloqueado = False
                    BloquearLancamentoItens(mLancamentoBloqueado)

                    'Buscar a mesa 
                    Dim mMesa = GetControleMesa().BuscarById(mIDLancamento)
                    mMesa.Lacrar = False
                    GetControleMesa().Atualizar(mMesa)

                Catch ex As Exception
                    LogException.Main(ex, "", True)
                End Try
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Acessa a tela do lançador de pedidos
    ''' </summary>
    Private Sub LancarPainelChamada()
        Dim _frm = New frmPainelChamadaLancar
        _frm.ShowDialog()
        Return
    End Sub

    ''' <summary>
    ''' Acessa a tela de painel de chamada
    ''' </summary>
    Private Sub AbrirPainelChamada()
        Try
            Dim _frm As Form
            _frm = New frmPainelChamada
            _frm.Show()
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

#Region "Funções do Cancelar Item"

    ''' <summary>
    ''' Metodo para cancela o item na última linha do data grid
    ''' </summary>
    Private Sub CancelarItem()

        'Verifica se o cancelamento é do datagrid dos itens lançados totalmente novos
        If dgItensMesa.Focused Then
            ' The focused grid decides the path; with neither grid focused nothing is cancelled.
            CancelarItemJaLancado()
        End If

        If dgItensLancados.Focused Then
            CancelarItemNovo()
        End If


    End Sub

    ''' <summary>
    ''' Vai cancelar itens totalmente novos que ainda nao foram persistidos no banco
    ''' </summary>
    Private Sub CancelarItemNovo()
        If (dgItensLancados.SelectedRows.Count > 0) Then
            For Each mLinhaDG As DataGridViewRow In dgItensLancados.SelectedRows()

                ' Return stops the whole selection loop at the first combo item.
                If Not ValidarEdicaoItemNovo(mLinhaDG) Then Return
                If MessageBox.Show("Deseja cancelar o item selecionado?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    ' The list entry is matched by the line's key in cell 8.
                    Dim mMercadoriaDto = (From mProduto In mListaItensLancados
                              Where mProduto.ChaveSMobileItem = mLinhaDG.Cells(8).Value).FirstOrDefault

                    'Remove da lista se exitir
                    If (mMercadoriaDto IsNot Nothing) Then
                        mListaItensLancados.Remove(mMercadoriaDto)
                        dgItensLancados.Rows.Remove(mLinhaDG)

                        'Caso seja combo(Mercadoria que o ID está presente em Adicional Item).
                        Dim mListaAdicionais = (From p In mListaItensLancados
                                                Where p.AdicionalMesaItemGUID = mMercadoriaDto.ChaveSMobileItem).ToList
                        For Each mAdicional In mListaAdicionais
                            mListaItensLancados.Remove(mAdicional)

                            'Remove do Grid 
                            Dim mRowAdicional = (From dgLinha In dgItensLancados.Rows.Cast(Of Object)()
                                                 Let mLinhaGrid = DirectCast(dgLinha, DataGridViewRow)
                                                 Where mLinhaGrid.Cells(8).Value = mAdicional.ChaveSMobileItem
                                                 Select mLinhaGrid).FirstOrDefault
                            dgItensLancados.Rows.Remove(mRowAdicional)
                        Next
                    End If

                    'Atualizar os totais
                    AtualizarTotaisForm()
                End If
            Next
        Else
            MessageBox.Show("Selecione um item para ser cancelado", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' A combo child is any item with a non-empty AdicionalMesaItemGUID. The row's product is
    ''' expected to be in mListaItensLancados.
    ''' </summary>
    Private Function ValidarEdicaoItemNovo(ByVal linha As DataGridViewRow) As Boolean
        Dim mMercadoriaDto = (From mProduto In mListaItensLancados
                              Where mProduto.ChaveSMobileItem = linha.Cells(8).Value).FirstOrDefault

        'Valida pelo AdicionalMesaItemGUID.
        If (Not String.IsNullOrEmpty(mMercadoriaDto.AdicionalMesaItemGUID)) Then
            'AdicionalMesaItemGUID - Id do pai
            MessageBox.Show("Esse item pertece a um combo, abra o Combo para editá-lo!", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Método para cancelar Itens Já lançados
    ''' </summary>
    Private Sub CancelarItemJaLancado()
        ' The wording follows whether the system searches by comanda or by table.
        Dim mStringComanda As String = IIf(MireRiaConfig.Vendas_PesquisarPorComanda, "Comanda", "Mesa")
        If MessageBox.Show($"O item selecionado já está lançado na {mStringComanda}, deseja alterar o cancelamento dele mesmo assim?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

            'Get o Vendedor que está logado
            Dim mVendedorLogadoCancelamento As String = Sessao.VendedorLogado.Nome
            Dim mMotivoCancelamento As String

            'Verificar se a configuração para solicitar senha do vendedor está habilitado
            If (MireRiaConfig.Vendas_SolicitarSenhaCancelarVendaItem Or MireRiaConfig.BAR_ViaCancelamentoItem) Then

                'Solicitar o Cancelamento 
                Dim mFrmCancelamento As New frmBarSenhaCancelamento(MireRiaConfig.BAR_ViaCancelamentoItem, MireRiaConfig.Vendas_SolicitarSenhaCancelarVendaItem, "CancelarItemApoio")
                If mFrmCancelamento.ShowDialog() <> DialogResult.OK Then Exit Sub

                'Retornar o nome do vendedor que cancelou 
                mVendedorLogadoCancelamento = mFrmCancelamento.cbLogin.Text
                mMotivoCancelamento = mFrmCancelamento.MotivoCancelamento

            End If

            'Atualizar o Cancelamento no Grid e Obter o ID
            Dim mItemID As Integer = AtualizarCanceladoDataGrid(True)
            If (mItemID > 0) Then
                Dim mMercadoriaDto = (From mProduto In mListaItensLancadosMesa
                                      Where mProduto.ID = mItemID).FirstOrDefault
                If (mMercadoriaDto IsNot Nothing) Then
                    mMercadoriaDto.Cancelado = Not mMercadoriaDto.Cancelado
                End If
            End If

        End If

        'Atualiza os totais
        AtualizarTotaisForm()
    End Sub

    Private Function AtualizarCanceladoDataGrid(Optional ByVal itemJaLancadoNaMesa As Boolean = False) As Integer

        Dim mDataGridView As DataGridView

        'Verifica se o Item ja esta lançado em alguma mesas e passa as variaveis para os respectivos data grid
        If itemJaLancadoNaMesa = True Then
            mDataGridView = dgItensMesa
        Else
            mDataGridView = dgItensLancados
        End If

        'Formata para inserir com Itens cancelados
        If (mDataGridView.SelectedRows.Count = 1) Then
            ' The row is restyled only when exactly one row is selected.
            DGFormatarItemCancelado(mDataGridView.SelectedRows(0), Not mDataGridView.SelectedRows(0).Cells(7).Value)
        End If

        'Retornar o valor: o ID do item (0 sem linha selecionada)
        Return If(mDataGridView.SelectedRows.Count = 1, mDataGridView.SelectedRows(0).Cells(0).Value, 0)

    End Function

    ''' <summary>
    ''' The flag cell and the back colour are always set together, so the two stay in step.
    ''' </summary>
    Private Sub DGFormatarItemCancelado(ByVal mLinhaDG As DataGridViewRow, ByVal cancelado As Boolean)
        If cancelado = True Then
            mLinhaDG.Cells(7).Value = True
            mLinhaDG.DefaultCellStyle.BackColor = Color.Tomato
        Else
            mLinhaDG.Cells(7).Value = False
            mLinhaDG.DefaultCellStyle.BackColor = Color.White
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Função que vai chamar a função de finalizar mesa ou Venda indeterminada
    ''' </summary>
    Private Sub FinalizarPedido()
        'Verifica se é venda ou lançameto
        Select Case mTipoTela
            ' Any other screen type finishes nothing.
            Case TipoTelaLancamento.VENDA_DIRETA
                FinalizarVenda()
            Case TipoTelaLancamento.APOIO
                FinalizarMesa()
        End Select

    End Sub

#End Region

End Class
