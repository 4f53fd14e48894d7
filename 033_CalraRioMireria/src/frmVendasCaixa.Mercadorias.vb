' Product lookup and item handling for the checkout sale form. BuscarMercadoria reads the code
' typed in txtCodigo and searches by ID, barcode, reference or the per-store grid table, depending
' on configuration. It falls back to the search dialog, and it rejects products marked
' not-for-sale, products marked disabled and products with a zero price. The grid helpers
' overwrite stock, barcode, size, colour and price on the found product with the store row's
' values. Other routines edit or cancel items already in mMercadorias, check tax rates, import
' open tables and recovered sales, and refresh the customer labels. Option Compare Text makes
' every string comparison here case-insensitive, including the Situacao codes.
Option Compare Text

#Region "Imports"

Imports GalbeVan.Tracking
Imports NFe.Validacao
Imports NFeManager.Integracao.API
Imports AlsaRex
Imports Mireria.NFeManager.Integracao
Imports CalraRio.Mireria.Enuns
Imports CalraRio.Mireria.Modelos
Imports CalraRio.Mireria.Util
Imports CalraRio.Mireria.Utils
Imports CalraRio.Mireria.MetodosUteis
Imports CalraRio.Mireria.Visao.Geral
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.Configuracao.Modelos.Tipos
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Modelo.Enuns
Imports Mireria.DataManager.Util
Imports Mireria.Util
Imports Mireria.Visao.Impressao
Imports Voice

#End Region

Partial Public Class frmVendasCaixa
    Inherits System.Windows.Forms.Form

#Region "Global"

#End Region

#Region "Métodos"

    ''' <summary>
    ''' Opens the flavour dialog for pizza products and the side-item dialog for all others. The
    ''' chosen list and note are copied into the item only when the user confirms with OK. The same
    ''' instance is changed in place and returned.
    ''' </summary>
    Private Shared Function SelecionarAcompanhamentoLegado(mPedidoItem As PedidoItem) As PedidoItem
        ' Declared as Object so that either dialog can be held, which makes ShowDialog a call
        ' resolved at run time. The casts below pick the members of the dialog that was actually
        ' created.
        Dim form As Object =
                If(Not mPedidoItem.Mercadoria.Restaurante_Pizza,
                   New frmSelecionarAcomp(mPedidoItem.Mercadoria),
                   New frmBarPizzariaSelecionarSabores(mPedidoItem.Mercadoria)
                )

        If form.ShowDialog() = DialogResult.OK Then
            If mPedidoItem.Mercadoria.Restaurante_Pizza Then
                mPedidoItem.Acompanhamentos = CType(form, frmBarPizzariaSelecionarSabores).ListaAcomp
                mPedidoItem.ObservacaoItem = CType(form, frmBarPizzariaSelecionarSabores).Observacao
            Else
                mPedidoItem.Acompanhamentos = CType(form, frmSelecionarAcomp).ListaAcomp
                mPedidoItem.ObservacaoItem = CType(form, frmSelecionarAcomp).Observacao
            End If

            If mPedidoItem.Mercadoria.Restaurante_Pizza Then
                If mPedidoItem IsNot Nothing Then
                    ' A pizza's price comes from the flavours picked in the dialog, and PrecoBruto
                    ' is set to the same value.
                    mPedidoItem.Preco = CType(form, frmBarPizzariaSelecionarSabores).GetPrecoMercadoria()
                    mPedidoItem.PrecoBruto = mPedidoItem.Preco
                End If
            End If

        End If

        Return mPedidoItem
    End Function

    ''' <summary>
    ''' Either returns True or throws; it never returns False. The item is passed ByRef, so a zeroed
    ''' rate stays on the caller's item. When MEI mode is on, no check is made at all.
    ''' </summary>
    Private Function ValidarInformacoesItens(ByRef mItem As PedidoItem) As Boolean

        If MireriaConfig.MEI_Ativado Then
            Return True
        End If

        ' Situacao values other than "FF", "NN" and "01" leave the rate unchanged.
        Select Case mItem.Situacao
            Case "FF"
                mItem.NFCe_AliquotaItem = 0
            Case "NN"
                mItem.NFCe_AliquotaItem = 0
            Case "01"

                ' Example: Situacao "01", rate 0, CST 0, a physical product and tax regime 3 make
                ' it throw with the item description. CST 25, services and regimes 1 or 4 are
                ' exempt. Because And does not short-circuit, Sessao.EmpresaLogada is read even
                ' when the earlier tests fail.
                If mItem.NFCe_AliquotaItem = 0 And
                        mItem.Mercadoria.CST <> 25 And
                        Not mItem.Mercadoria.IsServico And
                        (Sessao.EmpresaLogada.RegimeTributario <> 1 And Sessao.EmpresaLogada.RegimeTributario <> 4) Then
                    Throw New Exception($"A aliquota do item {mItem.DescricaoItem} não foi definida, favor preencher informações no retaguarda.")
                End If

        End Select
        Return True
    End Function

    ''' <summary>
    ''' Acts only when the recovery dialog returns OK and PreVendaOrigemID is positive. Clean runs
    ''' first so that the recovered items do not mix with the current sale, and then ItensParams is
    ''' replayed through AcoesParaIniciar.
    ''' </summary>
    Private Sub CarregarVenda()
        Dim frmVendaRecuperar As New frmVendaRecuperar()
        Dim dialog = frmVendaRecuperar.ShowDialog(Me)
        If dialog = DialogResult.OK And PreVendaOrigemID > 0 Then
            Clean()
            If Not IsNothing(ItensParams) Then
                AcoesParaIniciar(ItensParams)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Silently skips items that are missing, cancelled or tied to a table add-on GUID. Items that
    ''' came from the table panel get a message instead. Any exception is logged rather than raised.
    ''' </summary>
    Private Sub EditarItemSelecionado(ByVal indexListView As Integer)
        Try
            Dim mPedidoItem As PedidoItem = GetItemByIndiceListView(indexListView)

            If mPedidoItem Is Nothing Then
                Exit Sub
            End If

            If mPedidoItem.Cancelado Then
                Return
            End If

            If Not String.IsNullOrEmpty(mPedidoItem.AdicionalMesaItemGUID) Then
                Return
            End If

            If mPedidoItem.IDMesa <> 0 Then
                MsgUtils.MsgInfo("Itens originados do painel de mesas não estão disponíveis para edição", Nothing)
                Return
            End If

            ' Editing works on a clone, so the listed item stays untouched if
            ' EditarAcompanhamentoCombo fails or is abandoned.
            Dim mPedidoItemEdicao = CType(mPedidoItem.Clone, PedidoItem)

            If Not EditarAcompanhamentoCombo(mPedidoItemEdicao) Then
                Exit Sub
            End If
        Catch ex As Exception
            LogException.Main(ex, "", True)
        End Try

    End Sub

    ''' <summary>
    ''' Cancels by flag, not by removal: the item itself, every item whose Acompanhamentos list
    ''' references its PedidoItemID, and every item with a Combo entry whose
    ''' AcompanhamentoPedidoItemID points to it.
    ''' </summary>
    Private Sub RemovendoItemEditado(item As PedidoItem)
        Dim itens = mMercadorias.Where(Function(x) x.Acompanhamentos IsNot Nothing AndAlso x.Acompanhamentos.Any(Function(iten) iten.PedidoItemID = item.PedidoItemID)).ToList()

        For Each iten In itens
            iten.Cancelado = True
        Next

        item.Cancelado = True

        Dim itensCombos = mMercadorias.Where(Function(x) x.Combo IsNot Nothing AndAlso x.Combo.Any(Function(iten) iten.AcompanhamentoPedidoItemID = item.PedidoItemID)).ToList()

        For Each item In itensCombos
            item.Cancelado = True
        Next


        ' Redraws the list so that all of the flags set above show together.
        ListarItens("Cancelamento")
    End Sub

    ''' <summary>
    ''' Runs only when the bar module is enabled, and only a Yes answer from the dialog imports
    ''' anything. The dialog receives the IDs of tables already launched.
    ''' </summary>
    Private Sub CarregarMesa()
        If (MireriaConfig.Modulos_HabilitarBar) Then
            Dim frm As New frmMesasAbertas(mListaIDsMesasLancadas)
            frm.ShowDialog()
            If frm.DialogResult = DialogResult.Yes Then
                Dim pedido As Pedido = frm.GetPedidoMesasSelecionadas()

                If pedido Is Nothing Then
                    Exit Sub
                End If
                ' The discount accumulates across imports, while the table ID list and the service
                ' fee below are replaced with the dialog's totals.
                mDescontoMesasLancadas += frm.GetDescontoMesas

                ' New items continue after the highest existing index. Example: indices 1, 2 and 5
                ' give mStart 6; an empty list gives 1.
                Dim mStart As Integer = 1
                If mMercadorias.Count > 0 Then
                    mStart += mMercadorias.Max(Function(d) d.Indice)
                End If
                AutoIniciaImpressao(pedido, False, mStart, 0)
                mListaIDsMesasLancadas = frm.GetIDsMesasLancadas
                mTotalTaxaServicoMesasLancadas = frm.GetTotalServicoLancado
            End If
        End If
    End Sub

    ''' <summary>
    ''' A missing customer and a customer with ID 0 are both shown as the generic consumer.
    ''' </summary>
    Private Sub AtualizarCliente()
        'verifica se o cliente é nulo
        If IsNothing(mCliente) Then
            'volta pra consumidor
            lbNomeConsumidor.Text = "CONSUMIDOR"
            lbCPFConsumidor.Text = "Não Informado"
        Else
            'se é consumidor
            If mCliente.ID = 0 Then
                'nome
                lbNomeConsumidor.Text = "CONSUMIDOR"
                'doc
                lbCPFConsumidor.Text = "Não Informado"
            Else 'Se é cliente
                'nome
                If Not String.IsNullOrEmpty(mCliente.RazaoSocial) Then
                    lbNomeConsumidor.Text = mCliente.RazaoSocial
                Else
                    lbNomeConsumidor.Text = String.Empty
                End If
                'documento
                If Not String.IsNullOrEmpty(mCliente.CNPJ) And mCliente.CNPJ <> "00000000000" Then
                    lbCPFConsumidor.Text = mCliente.CNPJ
                Else
                    lbCPFConsumidor.Text = "Não Informado"
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the product to add, or Nothing when the lookup fails or the product is refused.
    ''' Every refusal message repeats until the operator presses OK, so Cancel only shows it again.
    ''' </summary>
    Private Function BuscarMercadoria(Optional converterCodigoPesquisado As Boolean = True) As Mercadoria

        Dim retorno As New List(Of Mercadoria)
        Dim listarateio As List(Of MercadoriaLoja)
        Dim mercadoria As Mercadoria = Nothing
        Dim fieldSearch As String

        Try

            ' When grid search is on, lookup goes through the per-store table by barcode;
            ' otherwise the configured field is used.
            If Not MireriaConfig.Modulos_PesquisaNaGrade Then

                ' With conversion off, the code is taken as an ID through CLng. A non-numeric code
                ' throws here and ends in the Catch below.
                If converterCodigoPesquisado Then
                    Select Case MireriaConfig.Vendas_TipoPesquisa
                        Case TipoPesquisa.Codigo
                            fieldSearch = "ID"
                            Dim cod As Integer = 0
                            ' A non-numeric code in ID mode runs no search, so retorno stays empty
                            ' and the not-found path below applies.
                            If Integer.TryParse(txtCodigo.Text, cod) Then 'Faz a conversão.caso consiga realizar retorna TRUE
                                retorno = ControleMercadoria.BuscarByField(fieldSearch, CInt(FormatarCodigo(cod)))
                            Else
                                ' And binds tighter than Or, so the flag is set when the code does
                                ' not start with 2, when scale use is off, or when a code starting
                                ' with 2 has fewer than 13 characters.
                                If txtCodigo.Text.Substring(0, 1) <> "2" Or  ' verifica se não tem o numero 2 no início do codigo do produto
                            Not MireriaConfig.Vendas_UsarBalanca Or  ' verifica se está informando codigo que não é de balanca sem esta configuracao ativa
                            Len(txtCodigo.Text) < 13 And  ' verifica se esta informando o codigo com menos de 13 numeros (padrao balanca)
                            txtCodigo.Text.Substring(0, 1) = "2" Then  ' verifica se o codigo de busca começa com 2
                                    mCodigoDigitado = True
                                End If
                                mQuantidadeBalanca = txtQuantidade.Text
                            End If
                        Case TipoPesquisa.CodigoBarras
                            fieldSearch = "CodigoBarra"
                            retorno = ControleMercadoria.BuscarByField(fieldSearch, FormatarCodigo(txtCodigo.Text))
                        Case TipoPesquisa.Referencia
                            fieldSearch = "Referencia"
                            retorno = ControleMercadoria.BuscarByField(fieldSearch, FormatarCodigo(txtCodigo.Text))
                    End Select
                Else
                    fieldSearch = "ID"
                    retorno = ControleMercadoria.BuscarByField(fieldSearch, CLng(FormatarCodigo(txtCodigo.Text)))
                End If


                ' With per-grid pricing, the first result's PrecoVenda is replaced by the store
                ' row's price.
                If Uteis.PrecoPorGrade() Then
                    If retorno?.Count > 0 Then
                        BuscarPrecoGrade(retorno(0), txtCodigo.Text)
                    End If
                End If

            Else
                ' The result list, the store rows and the field name are filled ByRef by the grid
                ' lookup.
                BuscarMercadoriaGrade(retorno, listarateio, fieldSearch)
            End If


            If retorno IsNot Nothing AndAlso retorno.Count > 0 Then
                mercadoria = retorno(0)
            End If


            ' In reference mode with quick search on, the message is skipped and the search dialog
            ' opens directly. With quick search off, the error repeats until OK, and the dialog
            ' call then returns Nothing.
            If retorno IsNot Nothing AndAlso retorno.Count = 0 Then
                Do
                    If MireriaConfig.Vendas_TipoPesquisa = TipoPesquisa.Referencia And MireriaConfig.Vendas_PesquisaRapida Then
                        Exit Do
                    ElseIf MireriaConfig.Vendas_PesquisaRapida = False Then
                        If MsgUtils.MsgErro("Mercadoria não foi encontrada.",
                                            MessageBoxButtons.OKCancel,
                                            MessageBoxDefaultButton.Button2) = DialogResult.OK Then Exit Do
                    Else
                        MessageBox.Show("Mercadoria não foi encontrada.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Do
                    End If
                Loop

                mercadoria = AbrirTelaPesquisaMercadoria(txtCodigo.Text, False)
                If mercadoria Is Nothing Then
                    Return Nothing
                End If
            End If

            If mercadoria.NaoVender Then
                Do
                    Dim dr = MessageBox.Show("Mercadoria não pode ser vendida. Seu cadastro está informado como: Não Vender.",
                                             "Aviso",
                                             MessageBoxButtons.OKCancel,
                                             MessageBoxIcon.Error,
                                             MessageBoxDefaultButton.Button2
                    )
                    If dr = DialogResult.OK Then Exit Do
                Loop
                Return Nothing

            End If

            If mercadoria.Desativado Then
                Do
                    Dim dr = MessageBox.Show("Mercadoria não pode ser vendida. Seu cadastro está informado como: Desativado",
                                             "Aviso",
                                             MessageBoxButtons.OKCancel,
                                             MessageBoxIcon.Error,
                                             MessageBoxDefaultButton.Button2)
                    If dr = DialogResult.OK Then Exit Do
                Loop
                Return Nothing

            End If

            Dim valorPreco As Double

            ' A profile outside these four cases leaves valorPreco at 0.
            Select Case GetPerfilPreco()
                Case Preco.PrecoVenda

                    valorPreco = mercadoria.PrecoVenda
                Case Preco.PrecoA

                    valorPreco = mercadoria.PrecoA
                Case Preco.PrecoB

                    valorPreco = mercadoria.PrecoB
                Case Preco.PrecoC

                    valorPreco = mercadoria.PrecoC
            End Select

            valorPreco = ValidarPrecoSelecionado(valorPreco, mercadoria)

            ' valorPreco is used only for this check; the returned product keeps its loaded
            ' prices. A zero price is accepted for pizzas and for products with side items; a
            ' pizza's price is set later from the flavour dialog.
            If valorPreco = 0 Then
                If Not GetIsPizza(mercadoria) And Not mercadoria.TemAcompanhamento Then
                    Do
                        Dim dr = MessageBox.Show(
                            "Mercadoria não pode ser vendida. O preço da mercadoria está zerado.",
                            "Aviso",
                            MessageBoxButtons.OKCancel,
                            MessageBoxIcon.Error,
                            MessageBoxDefaultButton.Button2)
                        If dr = DialogResult.OK Then Exit Do
                    Loop
                    Return Nothing

                End If
            End If
        Catch ex As Exception
            ' Errors from lookup, conversion or validation are shown to the operator and the
            ' function returns Nothing.
            Do
                Dim dr = MessageBox.Show(
                    ex.Message,
                    "Aviso",
                    MessageBoxButtons.OKCancel,
                    MessageBoxIcon.Error,
                    MessageBoxDefaultButton.Button2)

                If dr = DialogResult.OK Then Exit Do
            Loop
            mercadoria = Nothing

        Finally


            ' The code box is cleared on every exit, including refusals, errors and the ID written
            ' by the search dialog.
            txtCodigo.Text = String.Empty
        End Try

        Return mercadoria
    End Function

    ''' <summary>
    ''' With restaurant memory version 2 or higher, a product is a pizza when any of its combo rows
    ''' has restaurante_pizza set. Otherwise the product's own flag decides.
    ''' </summary>
    Private Shared Function GetIsPizza(m As Mercadoria) As Boolean
        If GetConfiguracaoGeral.VersaoMemoriaRestaurante >= 2 Then
            Dim combo = ControleFactory(Of MercadoriaCombo).GetLocal _
            .BuscarByWhere($"mercadoria_id = {m.ID} AND restaurante_pizza <> 0")

            If combo.Count > 0 Then
                Return True
            Else
                Return False
            End If

        End If

        Return m.Restaurante_Pizza
    End Function

    ''' <summary>
    ''' Takes the first store row matching the product ID and the logged seller's store. If none is
    ''' found, PrecoVenda is left as loaded.
    ''' </summary>
    Private Sub BuscarPrecoGrade(ByRef mercadoria As Mercadoria, codigo As String)
        If mercadoria Is Nothing Then
            Return
        End If

        Dim busca As String = "[mercadoriaCodigo]"
        ' The store rows are matched by the found product's ID.
        Dim criterio = $"{busca}='{mercadoria.ID}' AND {"[loja]"}='{Sessao.VendedorLogado.Loja}'"
        Dim rateios = ControleMercadoriaLoja.BuscarByWhere(criterio)

        If rateios.Count > 0 Then
            busca = "ID"
            mercadoria.PrecoVenda = rateios(0).PrecoGrade
        End If
    End Sub

    ''' <summary>
    ''' Finds the store row by barcode, doubling single quotes for the SQL literal, and then finds
    ''' the product by that row's MercadoriaCodigo. If there is no store row, lista is left as the
    ''' caller passed it, and field ends as "[codigobarras]".
    ''' </summary>
    Private Sub BuscarMercadoriaGrade(ByRef lista As List(Of Mercadoria), ByRef listaMercadoriaLoja As List(Of MercadoriaLoja), ByRef field As String)
        field = "[codigobarras]"
        Dim criterio = $"{field}='{Replace(FormatarCodigo(txtCodigo.Text), "'", "''")}' AND {"[loja]"}='{Sessao.VendedorLogado.Loja}'"
        listaMercadoriaLoja = ControleMercadoriaLoja.BuscarByWhere(criterio)
        If listaMercadoriaLoja.Count > 0 Then
            field = "ID"
            lista = ControleMercadoria.BuscarByField(field, listaMercadoriaLoja(0).MercadoriaCodigo)

            If lista.Count > 0 Then
                lista(0).Estoque = listaMercadoriaLoja(0).Estoque
                ' The catalogue barcode must be saved before it is overwritten by the store row's
                ' barcode.
                lista(0).CodigoBarraOriginal = lista(0).CodigoBarra
                lista(0).CodigoBarra = listaMercadoriaLoja(0).CodigoBarras

                lista(0).Tamanho = listaMercadoriaLoja(0).Tam
                lista(0).Cor = listaMercadoriaLoja(0).Cores
                If Uteis.PrecoPorGrade Then lista(0).PrecoVenda = listaMercadoriaLoja(0).PrecoGrade

                If MireriaConfig.ServidorTipo = TipoServidor.Alrarel_Shop Then

                    lista(0).Descricao = listaMercadoriaLoja(0).BriveVo_Descricao_Mercadoria
                End If
            End If
        End If
    End Sub

    Private Function AbrirTelaPesquisaMercadoria(ByVal criterio As String, Optional adicionarNaVenda As Boolean = False) As Mercadoria

        ' With quick search disabled, nothing is opened and Nothing is returned.
        If MireriaConfig.Vendas_PesquisaRapida = False Then
            Return Nothing
        End If

        Dim frm As New Visao.Pesquisa.Simples.frmPesquisa(criterio, "Venda", perfilPreco)
        Dim resposta As DialogResult = frm.ShowDialog(Me)

        Dim mercadoria As Mercadoria

        If resposta = DialogResult.OK Then
            mercadoria = frm.Mercadoria
            ' The form is disposed only after its selected product has been read.
            frm.Dispose()

            If IsNothing(mercadoria) Then Return Nothing
            mCodigoPesquisado = True
            ' Putting the ID in the code box lets PesquisarItem, given a simulated Enter key, add
            ' the picked product when adicionarNaVenda is True.
            txtCodigo.Text = mercadoria.ID
            If adicionarNaVenda Then
                Dim key As KeyEventArgs
                key = New KeyEventArgs(Keys.Enter)
                PesquisarItem(key, False)
            End If
            BloqueioAlternativoDoEnter = True
        Else
            frm.Dispose()
            ' On cancel, the box is cleared and the variable that was never assigned returns
            ' Nothing.
            txtCodigo.Text = String.Empty
        End If

        Return mercadoria
    End Function

#End Region

End Class
