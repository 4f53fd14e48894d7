Option Compare Text

Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria.Util

''' <summary>
''' The touch launch's missing half: Load (groups, products, the table or comanda and its items),
''' the group and product pages and their 24 keys, the people count, the service-fee caption, the
''' agreement discount, and finishing the order onto the table (support screen) or as a direct sale.
''' </summary>
Partial Public Class frmBarTouchLancamento

#Region "Carregar"

    Private Sub frmBarTouchLancamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lbItensLancados.Text = String.Format(lbItensLancados.Text, If(MireriaConfig.Vendas_PesquisarPorComanda, "COMANDA", "MESA"))
        CarregarGrupos()
        CarregarMercadorias()
        PaginarGrupo(0)
        DefinirAtendente()
        DefinirNumeroPessoas()
        If mTipoTela = TipoTelaLancamento.APOIO AndAlso mIDLancamento <> 0 Then CarregarMesa(mIDLancamento)
        lbID.Text = CStr(mIDLancamento)
        BloquearLancamentoItens(mLancamentoBloqueado)
        AtualizarTotaisForm()
        AtualizarLegendaRemoverTaxaServico(mNaoCobrar10)
    End Sub

    ''' <summary>The support screen opened without a table (F10) asks its number on the keypad; none closes it.</summary>
    Private Sub frmBarTouchLancamento_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        If mTipoTela <> TipoTelaLancamento.APOIO OrElse mIDLancamento <> 0 Then Return
        Dim numero As Integer
        Using teclado As New frmTecladoNumerico(String.Empty, False)
            If teclado.ShowDialog(Me) <> DialogResult.OK OrElse Not Integer.TryParse(teclado.TextoEditado, numero) OrElse numero <= 0 Then
                Close()
                Return
            End If
        End Using
        mIDLancamento = numero
        lbID.Text = CStr(mIDLancamento)
        CarregarMesa(mIDLancamento)
        BloquearLancamentoItens(mLancamentoBloqueado)
    End Sub

#End Region

#Region "Paginação"

    Private Function BotoesGrupo() As BotaoGrupoMercadoria()
        Return {BotaoGrupoMercadoria1, BotaoGrupoMercadoria2, BotaoGrupoMercadoria3, BotaoGrupoMercadoria4,
                BotaoGrupoMercadoria5, BotaoGrupoMercadoria6, BotaoGrupoMercadoria7, BotaoGrupoMercadoria8}
    End Function

    Private Function BotoesMercadoria() As BotaoGrupoMercadoria()
        Return {BotaoGrupoMercadoria9, BotaoGrupoMercadoria10, BotaoGrupoMercadoria11, BotaoGrupoMercadoria12,
                BotaoGrupoMercadoria13, BotaoGrupoMercadoria14, BotaoGrupoMercadoria15, BotaoGrupoMercadoria16,
                BotaoGrupoMercadoria17, BotaoGrupoMercadoria18, BotaoGrupoMercadoria19, BotaoGrupoMercadoria20,
                BotaoGrupoMercadoria21, BotaoGrupoMercadoria22, BotaoGrupoMercadoria23, BotaoGrupoMercadoria24}
    End Function

    ''' <summary>The page (1 to the last) moved by passo; the keys past the list's end are off.</summary>
    Private Shared Function Paginar(Of T)(lista As List(Of T), ByRef pagina As Integer, passo As Integer, porPagina As Integer) As List(Of T)
        Dim paginas = Math.Max(1, CInt(Math.Ceiling(lista.Count / porPagina)))
        pagina = Math.Min(Math.Max(pagina + passo, 1), paginas)
        Return lista.Skip((pagina - 1) * porPagina).Take(porPagina).ToList()
    End Function

    Private Sub PaginarGrupo(passo As Integer)
        Dim grupos = Paginar(mListaGrupos, PaginacaoGrupo, passo, GRUPOSPORPAGINA)
        Dim botoes = BotoesGrupo()
        For i = 0 To botoes.Length - 1
            botoes(i).Grupo = If(i < grupos.Count, grupos(i), Nothing)
            botoes(i).Ativar = i < grupos.Count
        Next
    End Sub

    Private Sub PaginarMercadoria(passo As Integer)
        If mListaMercadoriasGrupo Is Nothing Then Return
        Dim mercadorias = Paginar(mListaMercadoriasGrupo, PaginacaoMercadoria, passo, MERCADORIASPORPAGINA)
        Dim botoes = BotoesMercadoria()
        For i = 0 To botoes.Length - 1
            botoes(i).Mercadoria = If(i < mercadorias.Count, mercadorias(i), Nothing)
            botoes(i).Cor = mCorGrupo
            botoes(i).Ativar = i < mercadorias.Count
        Next
    End Sub

    Private Sub btnPaginacaoGrupoAnterior_Click(sender As Object, e As EventArgs) Handles btnPaginacaoGrupoAnterior.Click
        PaginarGrupo(-1)
    End Sub

    Private Sub btnPaginacaoGrupoProxima_Click(sender As Object, e As EventArgs) Handles btnPaginacaoGrupoProxima.Click
        PaginarGrupo(1)
    End Sub

    Private Sub btnPaginacaoMercadoriaAnterior_Click(sender As Object, e As EventArgs) Handles btnPaginacaoMercadoriaAnterior.Click
        PaginarMercadoria(-1)
    End Sub

    Private Sub btnPaginacaoMercadoriaProxima_Click(sender As Object, e As EventArgs) Handles btnPaginacaoMercadoriaProxima.Click
        PaginarMercadoria(1)
    End Sub

    ''' <summary>A group's key shows its products (in the group's colour) from their first page.</summary>
    Private Sub BotaoGrupo_Click(sender As Object, e As EventArgs) Handles BotaoGrupoMercadoria1.Click, BotaoGrupoMercadoria2.Click,
            BotaoGrupoMercadoria3.Click, BotaoGrupoMercadoria4.Click, BotaoGrupoMercadoria5.Click, BotaoGrupoMercadoria6.Click,
            BotaoGrupoMercadoria7.Click, BotaoGrupoMercadoria8.Click
        Dim botao = DirectCast(sender, BotaoGrupoMercadoria)
        If botao.Ativar AndAlso Not String.IsNullOrEmpty(botao.Grupo) Then SelecionarGrupo(botao.Grupo, botao.Cor)
    End Sub

    ''' <summary>A product's key launches it with the quantity typed (one by default).</summary>
    Private Sub BotaoMercadoria_Click(sender As Object, e As EventArgs) Handles BotaoGrupoMercadoria9.Click, BotaoGrupoMercadoria10.Click,
            BotaoGrupoMercadoria11.Click, BotaoGrupoMercadoria12.Click, BotaoGrupoMercadoria13.Click, BotaoGrupoMercadoria14.Click,
            BotaoGrupoMercadoria15.Click, BotaoGrupoMercadoria16.Click, BotaoGrupoMercadoria17.Click, BotaoGrupoMercadoria18.Click,
            BotaoGrupoMercadoria19.Click, BotaoGrupoMercadoria20.Click, BotaoGrupoMercadoria21.Click, BotaoGrupoMercadoria22.Click,
            BotaoGrupoMercadoria23.Click, BotaoGrupoMercadoria24.Click
        Dim botao = DirectCast(sender, BotaoGrupoMercadoria)
        If botao.Ativar AndAlso botao.Mercadoria IsNot Nothing Then SelecionarMercadoria(botao.Mercadoria)
    End Sub

#End Region

#Region "Pessoas, taxa de serviço e desconto"

    Private Sub DefinirNumeroPessoas()
        lgQtdePessoas.Text = CStr(mNumeroPessoas)
    End Sub

    Private Sub AtualizarLegendaRemoverTaxaServico(naoCobrar As Boolean)
        btnRemoverTaxaServico.Text = If(naoCobrar, "Cobrar Taxa Serviço", "Remover Taxa Serviço")
    End Sub

    ''' <summary>The agreement discount: a percentage typed on the keypad, on the items that take it.</summary>
    Private Sub DescontarConvenio()
        Dim percentual As Decimal
        Using teclado As New frmTecladoNumerico(CStr(mPercentualDescontoConcedido), True)
            If teclado.ShowDialog(Me) <> DialogResult.OK OrElse Not Decimal.TryParse(teclado.TextoEditado, percentual) OrElse percentual < 0 OrElse percentual > 100 Then Return
        End Using
        mPercentualDescontoConcedido = percentual
        AtualizarTotaisForm()
    End Sub

    ''' <summary>A combo's add-on (a table item) as the sale item the combo dialog takes.</summary>
    Private Shared Function ConvertePara(item As MesaItem) As PedidoItem
        Return New PedidoItem With {
            .Mercadoria = item.Mercadoria, .MercadoriaID = item.CodigoMercadoria, .DescricaoItem = item.Descricao,
            .Preco = CDec(item.PrecoVendido), .PrecoBruto = CDec(item.PrecoVendido), .Quantidade = CDec(item.QuantidadeVendida),
            .ChaveSMobileItem = item.GUIDItem, .guid_item = item.GUIDItem, .AdicionalMesaItemGUID = item.AdicionalMesaItemGUID,
            .tipo_faturamento = item.tipo_faturamento}
    End Function

#End Region

#Region "Finalizar"

    ''' <summary>
    ''' Support screen: the new items go onto the table (opened now when it is not), with its people,
    ''' fee and discount; the table items cancelled here are saved cancelled; the sectors' slips are
    ''' printed (by the print manager when it is on) and the screen closes.
    ''' </summary>
    Private Sub FinalizarMesa()
        Dim novos = If(mListaItensLancados, New List(Of PedidoItem))
        Dim mesa = GetControleMesa.BuscarById(mIDLancamento)
        Dim nova = mesa Is Nothing
        If nova Then
            If novos.Count = 0 Then Return
            mesa = New Mesa With {.ID = mIDLancamento, .DataHoraAbertura = Date.Now, .CodigoAtendimento = CStr(mAtendenteID),
                .NomeAtendimento = mAtendenteNome, .COOGerencial = "", .NomeCliente = "", .NumeroComanda = CStr(mIDAuxilixarLancamento),
                .IDAuxiliar = mIDAuxilixarLancamento, .CodigoCliente = If(mCliente Is Nothing, 0, mCliente.ID)}
        ElseIf mesa.Lacrar AndAlso novos.Count > 0 Then
            MessageBox.Show("A mesa está lacrada para fechamento", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        mesa.QtdPessoas = CShort(mNumeroPessoas)
        mesa.NaoCobrar10 = mNaoCobrar10
        mesa.Desconto = mPercentualDescontoConcedido
        mesa.DataHoraUltimoItem = Date.Now
        If nova Then GetControleMesa.Inserir(mesa, True) Else GetControleMesa.Atualizar(mesa)

        Dim itens = Conversao.MercadoriasToItens(novos, False)
        Dim lancamento = Guid.NewGuid.ToString
        For Each item In itens
            item.IDMesa = mIDLancamento
            item.lancamento_guid = lancamento
            Bar.Util.Util_RotinasBar.SetProximaSequencia(item, itens)
            item.PercentualServico = Sessao.GetTaxaServico()
            item.ID = GetControleMesaItem.Inserir(item)
            For Each acomp In If(item.Acompanhamentos, New List(Of MesaItemAcomp))
                acomp.NumeroMesa = mIDLancamento
                acomp.GUIDItem = item.GUIDItem
                GetControleMesaItemAcompanhamento.Inserir(acomp)
            Next
        Next
        For Each itemMesa In If(mListaItensLancadosMesa, New List(Of PedidoItem))
            Dim salvo = GetControleMesaItem.BuscarById(itemMesa.ID)
            If salvo IsNot Nothing AndAlso salvo.Cancelado <> itemMesa.Cancelado Then
                salvo.Cancelado = itemMesa.Cancelado
                GetControleMesaItem.Atualizar(salvo)
            End If
        Next

        Try
            ' With the print manager on, it prints the items saved unprinted, each slip headed by its table.
            If itens.Count > 0 AndAlso Not MireriaConfig.BAR_GerenciadorImpressao Then Bar.Impressoes.GerenciadorSetoresImpressao.ImprimirSetores(itens, False, "Touch")
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Direct sale: the items (with the fee and discount of the screen) are paid in
    ''' frmVendasCaixaFechamento, as a table is closed; paid, the screen closes.
    ''' </summary>
    Private Sub FinalizarVenda()
        If mListaItensLancados Is Nothing OrElse mListaItensLancados.Count = 0 Then Return
        Dim venda As New Mesa With {.Itens = Conversao.MercadoriasToItens(mListaItensLancados, False), .Desconto = mPercentualDescontoConcedido,
            .NaoCobrar10 = mNaoCobrar10, .QtdPessoas = CShort(mNumeroPessoas), .CodigoCliente = If(mCliente Is Nothing, 0, mCliente.ID)}
        venda.Itens.ForEach(Sub(i) i.PercentualServico = Sessao.GetTaxaServico())
        If Not Bar.Util.Util_RotinasBar.ReceberMesas(Me, New List(Of Mesa) From {venda}, If(mNaoCobrar10, 0D, CDec(Sessao.GetTaxaServico()))) Then Return
        DialogResult = DialogResult.OK
        Close()
    End Sub

#End Region

End Class
