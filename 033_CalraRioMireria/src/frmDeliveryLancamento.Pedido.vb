' Runs the entry screen for one delivery order, new or existing, where the operator picks the
' attendant, client, delivery address and fee, products and form of payment. The order object
' pedido is the state shared by every handler: each change goes into it first, then AtualizarGrid
' and AtualizarTotais redraw the grid and the labels from it. The startView flag is set only while
' Load fills the controls, so the fee checkboxes do not recompute the stored fee and LimparProduto
' does not move the focus. Finalizar checks the order, builds its single payment and calls Salvar
' to insert or rewrite the order with its items, sub-items and payments. It then prints the order
' and closes the form with OK.
Imports System.ComponentModel
Imports System.Globalization
Imports CalraRio.Mireria.Delivery.ViewModel
Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

Partial Public Class frmDeliveryLancamento
    Inherits Form

    ''' <summary>
    ''' Enumerator das formas de pagamento
    ''' 1	Dinheiro
    ''' 2	Cartão
    ''' 3	Pix Off
    ''' 4	Duplicata
    ''' </summary>
    Private Enum FormaPagtoEnum As Integer
        ''' <summary>
        ''' Each Description is the exact text shown in cbxFormaPagamento, and FormaSelecionada maps
        ''' the selected text back to the value by comparing it with these strings. Finalizar drops
        ''' the first four characters to get the payment description, so "1 - Dinheiro" is stored as
        ''' "Dinheiro". Any new member needs the same "n - " prefix. NENHUM is never put in the
        ''' combo; it only means that no form is chosen.
        ''' </summary>
        <Description("NENHUM")>
        NENHUM = 0

        <Description("1 - Dinheiro")>
        DINHEIRO = 1

        <Description("2 - Cartão")>
        CARTAO = 2

        <Description("3 - Pix Off")>
        PIX_OFF = 3

        <Description("4 - Duplicata")>
        DUPLICATA = 4
    End Enum


#Region "Construtores"

    ''' <summary>A new delivery order (manager F1 / btnNovoDelivery).</summary>
    Public Sub New()
        ' Passing Nothing sends a new order through the same constructor, which then fills in the
        ' defaults for origin, status and delivery type.
        Me.New(Nothing)
    End Sub

    ''' <summary>
    ''' The order given (manager btnEditar), with its items and payment read from the database when
    ''' they are not loaded; Nothing for a new order.
    ''' </summary>
    Public Sub New(pedidoEditar As DataManager.Modelo.Delivery)
        InitializeComponent()
        ' The context is built once and kept for the life of the form; every lookup and the final
        ' write in Salvar go through it.
        context = New DeliveryContextDB()
        listAuditoriasTemp = New List(Of Dictionary(Of String, Object))
        ' A new order starts pending, as a delivery rather than a pickup; its ID stays 0 until
        ' Salvar inserts it.
        If pedidoEditar Is Nothing Then
            pedido = New DataManager.Modelo.Delivery() With {
                .OrigemChoice = DataManager.Modelo.Delivery.OrigemEnum.DELIVERY,
                .StatusChoice = DataManager.Modelo.Delivery.StatusEnum.PENDENTE,
                .EntregaTipoChoice = DataManager.Modelo.Delivery.EntregaTipoEnum.DELIVERY}
        Else
            ' The caller's object is used directly, not copied, so everything typed on this screen
            ' changes it in place.
            pedido = pedidoEditar
            Dim porPedido = New Dictionary(Of String, Object) From {{"@uuid", pedido.Uuid}}
            ' Items are read only for an order already saved (ID > 0) whose list is still empty; a
            ' list the caller has already loaded is left as it is. Sorting by Ordem keeps the grid
            ' in the order the items were entered, and each item's sub-items are then fetched by
            ' that item's Uuid.
            If pedido.Itens.Count = 0 AndAlso pedido.ID > 0 Then
                pedido.Itens = context.DeliveryItens.BuscarAlternativo("DeliveryUuid = @uuid", porPedido).OrderBy(Function(i) i.Ordem).ToList()
                For Each item In pedido.Itens
                    item.SubItens = context.DeliveryItemAdicionais.BuscarAlternativo("ItemUuid = @uuid", New Dictionary(Of String, Object) From {{"@uuid", item.Uuid}})
                Next
            End If
            ' Payments are read by the same rule as the items; Load only shows the first one.
            If pedido.Pagamentos.Count = 0 AndAlso pedido.ID > 0 Then
                pedido.Pagamentos = context.DeliveryPagamentos.BuscarAlternativo("DeliveryUuid = @uuid", porPedido)
            End If
        End If
    End Sub

    ''' <summary>The order entered, once the form closed with OK.</summary>
    Public ReadOnly Property PedidoDelivery As DataManager.Modelo.Delivery
        Get
            ' This is the same object the constructor received or created, so after an OK it holds
            ' the IDs that Salvar assigned.
            Return pedido
        End Get
    End Property

#End Region

#Region "Eventos"

    Private Sub frmDeliveryLancamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' While this flag is True, the CheckedChanged handlers fired by the assignments below
            ' skip the fee recomputation, and LimparProduto does not take the focus. The Finally
            ' block clears the flag even when loading fails.
            startView = True
            lblCodigoExibicao.Text = DeliveryUtils.GetLabelCodigoExibicaoProduto(True, False)
            dataGridItens.ContextMenuStrip = ContextMenuAcoesProduto

            cbxFormaPagamento.DropDownStyle = ComboBoxStyle.DropDownList
            cbxFormaPagamento.Items.Clear()
            ' The combo is filled from the enum in declaration order, leaving out NENHUM, so index
            ' 0 is Dinheiro.
            For Each forma As FormaPagtoEnum In System.Enum.GetValues(GetType(FormaPagtoEnum))
                If forma <> FormaPagtoEnum.NENHUM Then cbxFormaPagamento.Items.Add(DescricaoForma(forma))
            Next
            cbxProdutoTabelaPreco.DropDownStyle = ComboBoxStyle.DropDownList
            cbxProdutoTabelaPreco.Items.Clear()
            ' The position of each entry matters: PrecoDoProduto reads SelectedIndex, where 0 is
            ' the sale price and 1 to 3 are price tables A, B and C.
            cbxProdutoTabelaPreco.Items.AddRange({"PADRÃO", "A", "B", "C"})
            cbxProdutoTabelaPreco.SelectedIndex = 0
            ' The tare and scale controls are hidden whenever the form opens.
            lblTara.Visible = False
            txtTara.Visible = False
            btnBalanca.Visible = False

            ' The attendant: the order's, else the one logged in.
            If pedido.AtendenteId > 0 Then atendenteSelecionado = context.Vendedores.BuscarById(pedido.AtendenteId)
            ' If the order has no attendant, or its attendant id is not found, the form falls back
            ' to the seller of the current session.
            If atendenteSelecionado Is Nothing Then atendenteSelecionado = Util.Sessao.VendedorLogado
            MostrarAtendente()

            lblDataHora.Text = pedido.DataHora.ToString("dd/MM/yyyy HH:mm")
            ' A saved order shows its ID padded to four digits, so ID 42 shows as "#0042".
            lblNumeroPedido.Text = If(pedido.ID > 0, $"#{pedido.ID:0000}", "#NOVO")

            ' clienteSelecionado is only needed by the client edit and last-order actions; the
            ' name, CPF and phone shown below come from the order itself, so they keep the values
            ' stored with it.
            If pedido.ClienteId > 0 Then clienteSelecionado = context.Clientes.BuscarById(pedido.ClienteId)
            txtClienteNome.Text = pedido.ClienteNome
            txtClienteCpf.Text = pedido.ClienteCpf
            txtClienteTelefone.Text = pedido.ClienteTelefone
            txtClientePontoReferencia.Text = pedido.EntregaPontoReferencia
            TextObservacao.Text = pedido.Observacao
            MostrarEndereco()

            ' Setting Checked raises checkBoxRetirada_CheckedChanged, which sets the delivery type
            ' and enables the fee controls but, because startView is on, leaves the stored fee
            ' untouched; the next line then shows that fee.
            checkBoxRetirada.Checked = pedido.EntregaTipoChoice = DataManager.Modelo.Delivery.EntregaTipoEnum.RETIRADA
            txtTaxaEntregaValor.Text = pedido.EntregaTaxa.ToString("N2")

            Dim pagamento = pedido.Pagamentos.FirstOrDefault()
            If pagamento IsNot Nothing Then
                ' A payment code that has no form on this screen maps to NENHUM, which leaves the
                ' combo empty, so the user must choose a form before finishing.
                Dim forma = FormaDoCodigo(pagamento.CodigoChoice)
                If forma <> FormaPagtoEnum.NENHUM Then cbxFormaPagamento.SelectedItem = DescricaoForma(forma)
                txtTrocoPara.Text = pagamento.TrocoPara.ToString("N2")
            End If

            ' LimparProduto resets the product fields without taking the focus, and AtualizarGrid
            ' shows the loaded items and the totals.
            LimparProduto()
            AtualizarGrid()
        Catch ex As Exception
            ' If loading fails the form closes at once, so the user never works on a half-filled
            ' order.
            DeliveryUtils.ShowErro(ex, "Não foi possível abrir o pedido. Erro: ")
            Close()
        Finally
            startView = False
        End Try
    End Sub

    ''' <summary>
    ''' F3 finalize, F4 cancel, F5 quantity, F7 product search, F10/F11 the item's edit/details,
    ''' Alt+P client search, Alt+E delivery address, Alt+B fee by neighbourhood.
    ''' </summary>
    Private Sub frmDeliveryLancamento_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Select Case True runs the first Case whose condition holds. Keys that are not listed
            ' reach Case Else and leave before e.Handled is set, so they keep their normal effect
            ' on the focused control.
            Select Case True
                Case e.KeyCode = Keys.F3 : Finalizar()
                Case e.KeyCode = Keys.F4 : Cancelar()
                ' F5 moves to the quantity and selects its text, so the next digits replace the
                ' value already there.
                Case e.KeyCode = Keys.F5 : txtProdutoQuantidade.Focus() : txtProdutoQuantidade.SelectAll()
                Case e.KeyCode = Keys.F7 : PesquisarProduto()
                Case e.KeyCode = Keys.F10 : EditarItem()
                Case e.KeyCode = Keys.F11 : DetalhesItem()
                Case e.Alt AndAlso e.KeyCode = Keys.P : PesquisarCliente()
                Case e.Alt AndAlso e.KeyCode = Keys.E : EditarEndereco()
                Case e.Alt AndAlso e.KeyCode = Keys.B : SelecionarTaxaEntrega()
                Case Else : Exit Sub
            End Select
            e.Handled = True
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    Private Sub barraTitulo_OnCloseClick(sender As Object, e As EventArgs) Handles barraTitulo.OnCloseClick
        Try
            Cancelar()
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Try
            Cancelar()
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    Private Sub btnFinalizar_Click(sender As Object, e As EventArgs) Handles btnFinalizar.Click
        Try
            Finalizar()
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "Não foi possível salvar o pedido. Erro: ")
        End Try
    End Sub

    Private Sub btnClienteNovo_Click(sender As Object, e As EventArgs) Handles btnClienteNovo.Click
        Try
            ' The phone already typed is passed to the new-client form. With more than 9 digits
            ' the first two are taken as the area code, so "1199998888" becomes area code "11" and
            ' number "99998888"; with 9 digits or fewer the area code is "" and the whole number
            ' is kept.
            Dim fone = Digitos(txtClienteTelefone.Text)
            Dim ddd = If(fone.Length > 9, fone.Substring(0, 2), "")
            Using frm As New frmClienteCadastro(ddd, fone.Substring(ddd.Length), "", "", frmClienteCadastro.TipoCadastro.NORMAL)
                ' The new client is applied only when the dialog returns OK and also returns a
                ' client.
                If frm.ShowDialog(Me) = DialogResult.OK AndAlso frm.GetClienteSelecionado IsNot Nothing Then SelecionarCliente(frm.GetClienteSelecionado)
            End Using
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    Private Sub btnClienteEditar_Click(sender As Object, e As EventArgs) Handles btnClienteEditar.Click
        Try
            If clienteSelecionado Is Nothing Then
                DeliveryUtils.ShowInfo("Selecione o cliente.")
                Return
            End If
            ' RetornarClienteCadastrado is set so that the edit form gives back the client after
            ' saving; the order is then refilled from that client.
            Using frm As New frmClienteCadastro(clienteSelecionado, False)
                frm.RetornarClienteCadastrado = True
                If frm.ShowDialog(Me) = DialogResult.OK AndAlso frm.GetClienteSelecionado IsNot Nothing Then SelecionarCliente(frm.GetClienteSelecionado)
            End Using
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    Private Sub btnClientePesquisar_Click(sender As Object, e As EventArgs) Handles btnClientePesquisar.Click
        Try
            PesquisarCliente()
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    ''' <summary>Enter on the phone finds the client it belongs to.</summary>
    Private Sub txtClienteTelefone_KeyDown(sender As Object, e As KeyEventArgs) Handles txtClienteTelefone.KeyDown
        Try
            ' Keys other than Enter are ignored. Suppressing the key press keeps the Enter from
            ' reaching the text box as input.
            If e.KeyCode <> Keys.Enter Then Return
            e.SuppressKeyPress = True
            BuscarClientePorTelefone()
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    Private Sub btnEditarEntrega_Click(sender As Object, e As EventArgs) Handles btnEditarEntrega.Click
        Try
            EditarEndereco()
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    Private Sub btnTaxaEntrega_Click(sender As Object, e As EventArgs) Handles btnTaxaEntrega.Click
        Try
            SelecionarTaxaEntrega()
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    Private Sub btnProdutoPesquisa_Click(sender As Object, e As EventArgs) Handles btnProdutoPesquisa.Click
        Try
            PesquisarProduto()
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    Private Sub btnUltimoPedido_Click(sender As Object, e As EventArgs) Handles btnUltimoPedido.Click
        Try
            RepetirUltimoPedido()
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    ''' <summary>Enter on the code finds the product and moves to the quantity.</summary>
    Private Sub txtProdutoCodigo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtProdutoCodigo.KeyDown
        Try
            If e.KeyCode <> Keys.Enter Then Return
            e.SuppressKeyPress = True
            ' An empty code opens the product search instead; the focus moves to the quantity only
            ' when the code matches an active product.
            If String.IsNullOrWhiteSpace(txtProdutoCodigo.Text) Then
                PesquisarProduto()
            ElseIf BuscarProduto(txtProdutoCodigo.Text.Trim()) Then
                txtProdutoQuantidade.Focus()
                txtProdutoQuantidade.SelectAll()
            End If
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    ''' <summary>Enter on the quantity puts the product in the order.</summary>
    Private Sub txtProdutoQuantidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txtProdutoQuantidade.KeyDown
        Try
            If e.KeyCode <> Keys.Enter Then Return
            e.SuppressKeyPress = True
            AdicionarItem()
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    ''' <summary>Escape on the quantity drops the product chosen and goes back to the code.</summary>
    Private Sub txtProdutoQuantidade_KeyUp(sender As Object, e As KeyEventArgs) Handles txtProdutoQuantidade.KeyUp
        ' This runs on KeyUp, so Escape also clears the product name, price and code, and sets the
        ' quantity back to 1.
        If e.KeyCode = Keys.Escape Then LimparProduto()
    End Sub

    Private Sub cbxProdutoTabelaPreco_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxProdutoTabelaPreco.SelectedIndexChanged
        ' When the price table changes, the price of the product already chosen is shown again
        ' from that table; items already in the order keep their prices.
        If produtoSelecionado IsNot Nothing Then txtProdutoPreco.Text = PrecoDoProduto(produtoSelecionado).ToString("N2")
    End Sub

    Private Sub txtAtendenteCodigo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtAtendenteCodigo.KeyDown
        If e.KeyCode <> Keys.Enter Then Return
        e.SuppressKeyPress = True
        ' Enter moves on to the client phone only when the code matched an active attendant; on
        ' failure the field is redrawn from the previous attendant.
        If SelecionarAtendente() Then txtClienteTelefone.Focus()
    End Sub

    Private Sub txtAtendenteCodigo_Leave(sender As Object, e As EventArgs) Handles txtAtendenteCodigo.Leave
        ' Leaving the field checks the code too, so a code that is typed but not confirmed cannot
        ' stay next to the name of a different attendant.
        SelecionarAtendente()
    End Sub

    Private Sub checkBoxRetirada_CheckedChanged(sender As Object, e As EventArgs) Handles checkBoxRetirada.CheckedChanged
        ' The type and the enabled state of the fee controls are set even during Load; only the
        ' fee itself waits for startView to be False.
        Dim retirada = checkBoxRetirada.Checked
        pedido.EntregaTipoChoice = If(retirada, DataManager.Modelo.Delivery.EntregaTipoEnum.RETIRADA, DataManager.Modelo.Delivery.EntregaTipoEnum.DELIVERY)
        checkBoxTaxaEntrega.Enabled = Not retirada
        txtTaxaEntregaValor.Enabled = Not retirada
        btnTaxaEntrega.Enabled = Not retirada
        If startView Then Return
        ' A pickup always has fee 0. Going back to delivery brings back the neighbourhood's fee
        ' only when "no fee" is not checked; when it is checked, the fee keeps its current value.
        If retirada Then
            pedido.EntregaTaxa = 0
        ElseIf Not checkBoxTaxaEntrega.Checked Then
            pedido.EntregaTaxa = TaxaDoBairro(pedido.EntregaBairro)
        End If
        txtTaxaEntregaValor.Text = pedido.EntregaTaxa.ToString("N2")
        AtualizarTotais()
    End Sub

    ''' <summary>"Não Cobrar Taxa de Entrega": no fee while checked, the neighbourhood's fee again when cleared.</summary>
    Private Sub checkBoxTaxaEntrega_CheckedChanged(sender As Object, e As EventArgs) Handles checkBoxTaxaEntrega.CheckedChanged
        If startView Then Return
        ' The fee text box is disabled while no fee is charged, so a value cannot be typed over
        ' the 0.
        pedido.EntregaTaxa = If(checkBoxTaxaEntrega.Checked, 0, TaxaDoBairro(pedido.EntregaBairro))
        txtTaxaEntregaValor.Enabled = Not checkBoxTaxaEntrega.Checked
        txtTaxaEntregaValor.Text = pedido.EntregaTaxa.ToString("N2")
        AtualizarTotais()
    End Sub

    Private Sub txtTaxaEntregaValor_Leave(sender As Object, e As EventArgs) Handles txtTaxaEntregaValor.Leave
        ' Text that cannot be parsed becomes 0, and the box is rewritten in N2 format, so a typed
        ' "7,5" shows as "7,50" in a culture that uses the comma as the decimal separator.
        pedido.EntregaTaxa = ValorDe(txtTaxaEntregaValor.Text)
        txtTaxaEntregaValor.Text = pedido.EntregaTaxa.ToString("N2")
        AtualizarTotais()
    End Sub

    Private Sub txtTrocoPara_Leave(sender As Object, e As EventArgs) Handles txtTrocoPara.Leave
        AtualizarTotais()
    End Sub

    Private Sub cbxFormaPagamento_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxFormaPagamento.SelectedIndexChanged
        ' Only cash takes an amount for change; any other form clears it to "0,00", so Troco and
        ' the check in Finalizar see 0.
        txtTrocoPara.Enabled = FormaSelecionada() = FormaPagtoEnum.DINHEIRO
        If Not txtTrocoPara.Enabled Then txtTrocoPara.Text = "0,00"
        AtualizarTotais()
    End Sub

    ''' <summary>A click on the actions column opens the item's menu.</summary>
    Private Sub dataGridItens_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dataGridItens.CellClick
        ' Clicks on the header row or column (index -1) are ignored.
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
        ' The actions column is found by its DataPropertyName, so renaming the grid column itself
        ' does not break this.
        If dataGridItens.Columns(e.ColumnIndex).DataPropertyName <> "Acoes" Then Return
        ' With cutOverflow False the rectangle is the whole cell, so the menu opens just below the
        ' cell's left edge.
        Dim celula = dataGridItens.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False)
        ContextMenuAcoesProduto.Show(dataGridItens, New Point(celula.Left, celula.Bottom))
    End Sub

    Private Sub dataGridItens_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dataGridItens.CellContentDoubleClick
        Try
            If e.RowIndex >= 0 Then EditarItem()
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    Private Sub dataGridItens_KeyUp(sender As Object, e As KeyEventArgs) Handles dataGridItens.KeyUp
        Try
            ' Delete removes the item outright and Enter edits it; cancelling an item is only
            ' offered through the context menu.
            If e.KeyCode = Keys.Delete Then ExcluirItem()
            If e.KeyCode = Keys.Enter Then EditarItem()
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    Private Sub menuItemEditar_Click(sender As Object, e As EventArgs) Handles menuItemEditar.Click
        Try
            EditarItem()
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    Private Sub menuItemDetalhes_Click(sender As Object, e As EventArgs) Handles menuItemDetalhes.Click
        Try
            DetalhesItem()
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    Private Sub menuItemExcluir_Click(sender As Object, e As EventArgs) Handles menuItemExcluir.Click
        Try
            ExcluirItem()
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    Private Sub menuItemCancelar_Click(sender As Object, e As EventArgs) Handles menuItemCancelar.Click
        Try
            CancelarItem()
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

#End Region

#Region "Cliente e entrega"

    Private Shared Function Digitos(texto As String) As String
        ' Keeps only the digits, so "(11) 9999-8888" gives "1199998888"; Nothing gives "".
        Return New String(If(texto, "").Where(Function(c) Char.IsDigit(c)).ToArray())
    End Function

    Private Shared Function ValorDe(texto As String) As Double
        Dim valor As Double
        ' The parse uses the current culture and drops an "R$" prefix; when parsing fails,
        ' TryParse leaves valor at 0, so bad text counts as zero.
        Double.TryParse(If(texto, "").Replace("R$", "").Trim(), NumberStyles.Number, CultureInfo.CurrentCulture, valor)
        Return valor
    End Function

    Private Sub BuscarClientePorTelefone()
        Dim fone = Digitos(txtClienteTelefone.Text)
        If fone.Length = 0 Then Return
        ' The client's main phone field is searched first, with the digits only. If that fails,
        ' the phone-contacts table is searched, matching either area code plus number or the
        ' number alone, so a number typed with or without its area code is found.
        Dim cliente = context.Clientes.BuscarByField("Fone", fone).FirstOrDefault()
        If cliente Is Nothing Then
            Dim contato = context.ClienteFones.BuscarAlternativo("CONCAT(IFNULL(DDD, ''), Fone) = @fone OR Fone = @fone",
                                                                New Dictionary(Of String, Object) From {{"@fone", fone}}).FirstOrDefault()
            If contato IsNot Nothing Then cliente = context.Clientes.BuscarById(contato.CodigoCliente)
        End If
        If cliente Is Nothing Then
            ' When no client matches, the user may register one; PerformClick runs
            ' btnClienteNovo_Click, which reuses the phone still in the text box.
            If Utils.MsgUtils.MsgPergunta("Cliente não encontrado. Deseja cadastrá-lo?") = DialogResult.Yes Then btnClienteNovo.PerformClick()
            Return
        End If
        SelecionarCliente(cliente)
    End Sub

    Private Sub PesquisarCliente()
        Using frm As New frmBarSelecionarCliente()
            If frm.ShowDialog(Me) = DialogResult.OK AndAlso frm.Cliente IsNot Nothing Then SelecionarCliente(frm.Cliente)
        End Using
    End Sub

    ''' <summary>
    ''' The client's name, CPF, phone and address go into the order; the fee is the one of the
    ''' client's neighbourhood (unless the client takes the order away or no fee is charged).
    ''' </summary>
    Private Sub SelecionarCliente(cliente As Cliente)
        ' Every field of the order's client and address is overwritten, even with empty values, so
        ' nothing from a previous client remains. The CPF field takes the client's CNPJ field.
        clienteSelecionado = cliente
        pedido.ClienteId = cliente.ID
        pedido.ClienteNome = cliente.NomeFantasia
        pedido.ClienteCpf = cliente.CNPJ
        pedido.ClienteTelefone = cliente.Fone
        pedido.EntregaEndereco = cliente.Endereco
        pedido.EntregaNumero = cliente.EnderecoNumero
        pedido.EntregaBairro = cliente.Bairro
        pedido.EntregaCidade = cliente.Cidade
        pedido.EntregaUf = cliente.UF
        pedido.EntregaCep = cliente.CEP
        pedido.EntregaPontoReferencia = cliente.PontoReferencia
        txtClienteNome.Text = cliente.NomeFantasia
        txtClienteCpf.Text = cliente.CNPJ
        txtClienteTelefone.Text = cliente.Fone
        txtClientePontoReferencia.Text = cliente.PontoReferencia
        MostrarEndereco()
        ' The fee is recomputed for the new neighbourhood and the totals are refreshed, then the
        ' focus moves on to product entry.
        AplicarTaxaDoBairro()
        txtProdutoCodigo.Focus()
    End Sub

    Private Sub MostrarEndereco()
        Dim partes = New List(Of String)
        ' Only the parts that are filled are joined with " - ". For example, street "Rua X",
        ' number "10", neighbourhood "Centro" and city "Rio" with state "RJ" show as "Rua X, 10 -
        ' Centro - Rio/RJ".
        If Not String.IsNullOrWhiteSpace(pedido.EntregaEndereco) Then partes.Add(pedido.EntregaEndereco & If(String.IsNullOrWhiteSpace(pedido.EntregaNumero), "", ", " & pedido.EntregaNumero))
        If Not String.IsNullOrWhiteSpace(pedido.EntregaComplemento) Then partes.Add(pedido.EntregaComplemento)
        If Not String.IsNullOrWhiteSpace(pedido.EntregaBairro) Then partes.Add(pedido.EntregaBairro)
        If Not String.IsNullOrWhiteSpace(pedido.EntregaCidade) Then partes.Add(pedido.EntregaCidade & If(String.IsNullOrWhiteSpace(pedido.EntregaUf), "", "/" & pedido.EntregaUf))
        txtClienteEndereco.Text = String.Join(" - ", partes)
    End Sub

    ''' <summary>The fee of the neighbourhood registered under this name (A_CAIXA_BAIRROS), 0 when none.</summary>
    Private Function TaxaDoBairro(nomeBairro As String) As Double
        ' The neighbourhood is matched by name, ignoring case and surrounding spaces; no name, or
        ' no match, gives a fee of 0.
        If String.IsNullOrWhiteSpace(nomeBairro) Then Return 0
        Dim bairro = context.Bairros.BuscarAlternativo("UPPER(tl) = UPPER(@bairro)", New Dictionary(Of String, Object) From {{"@bairro", nomeBairro.Trim()}}).FirstOrDefault()
        Return If(bairro Is Nothing, 0, CDbl(bairro.TaxaEntrega))
    End Function

    Private Sub AplicarTaxaDoBairro()
        ' Pickup or "no fee" wins over the neighbourhood's fee.
        If checkBoxRetirada.Checked OrElse checkBoxTaxaEntrega.Checked Then
            pedido.EntregaTaxa = 0
        Else
            pedido.EntregaTaxa = TaxaDoBairro(pedido.EntregaBairro)
        End If
        txtTaxaEntregaValor.Text = pedido.EntregaTaxa.ToString("N2")
        AtualizarTotais()
    End Sub

    ''' <summary>Alt+E: the delivery address of this order, in the address dialog.</summary>
    Private Sub EditarEndereco()
        ' The address form edits the order object directly. When it returns something other than
        ' OK, the display and the fee are left as they were.
        Using frm As New frmDeliveryEnderecoEntrega(pedido)
            If frm.ShowDialog(Me) <> DialogResult.OK Then Return
        End Using
        txtClientePontoReferencia.Text = pedido.EntregaPontoReferencia
        MostrarEndereco()
        AplicarTaxaDoBairro()
    End Sub

    ''' <summary>Alt+B: the fee of a neighbourhood picked from the list.</summary>
    Private Sub SelecionarTaxaEntrega()
        If checkBoxRetirada.Checked Then Return
        Using frm As New frmDeliveryTaxaEntrega()
            If frm.ShowDialog(Me) <> DialogResult.OK OrElse frm.BairroSelecionado Is Nothing Then Return
            ' Clearing "no fee" runs its handler, which sets the fee to the fee of the order's
            ' current neighbourhood; the next line then replaces it with the fee of the
            ' neighbourhood that was picked.
            checkBoxTaxaEntrega.Checked = False
            pedido.EntregaTaxa = CDbl(frm.BairroSelecionado.TaxaEntrega)
            ' The picked neighbourhood becomes the address's neighbourhood only when the order has
            ' none yet; an address that already has one keeps it, and only the fee changes.
            If String.IsNullOrWhiteSpace(pedido.EntregaBairro) Then pedido.EntregaBairro = frm.BairroSelecionado.Bairro : MostrarEndereco()
        End Using
        txtTaxaEntregaValor.Text = pedido.EntregaTaxa.ToString("N2")
        AtualizarTotais()
    End Sub

    Private Sub MostrarAtendente()
        ' The code is padded to three digits, so ID 7 shows as "007".
        txtAtendenteCodigo.Text = If(atendenteSelecionado Is Nothing, "", atendenteSelecionado.ID.ToString("000"))
        lblAtentendenteNome.Text = If(atendenteSelecionado?.Nome, "")
    End Sub

    Private Function SelecionarAtendente() As Boolean
        Dim codigo As Integer
        ' Text that is not a number restores the previous attendant's code and name, without any
        ' message.
        If Not Integer.TryParse(txtAtendenteCodigo.Text, codigo) Then
            MostrarAtendente()
            Return False
        End If
        Dim vendedor = context.Vendedores.BuscarById(codigo)
        ' A deactivated attendant is refused just like a missing one.
        If vendedor Is Nothing OrElse vendedor.Desativado Then
            DeliveryUtils.ShowInfo("Atendente não encontrado.")
            MostrarAtendente()
            Return False
        End If
        atendenteSelecionado = vendedor
        MostrarAtendente()
        Return True
    End Function

#End Region

#Region "Itens"

    Private Sub PesquisarProduto()
        Using frm As New frmPesquisa()
            If frm.ShowDialog(Me) <> DialogResult.OK Then Return
            ' The search returns either a code or, failing that, the product's ID, and
            ' BuscarProduto accepts both forms.
            txtProdutoCodigo.Text = If(String.IsNullOrEmpty(frm.Codigo), frm.IDMercadoriaSelecionada, frm.Codigo)
        End Using
        If BuscarProduto(txtProdutoCodigo.Text.Trim()) Then txtProdutoQuantidade.Focus()
    End Sub

    Private Function BuscarProduto(codigo As String) As Boolean
        Dim id As Integer
        Dim produto As Mercadoria = Nothing
        ' A numeric code is looked up as an ID first; if that finds nothing, or the code is not
        ' numeric, it is looked up as a barcode. So "123" tries ID 123 and then barcode "123".
        If Integer.TryParse(codigo, id) Then produto = context.Produtos.BuscarById(id)
        If produto Is Nothing Then produto = context.Produtos.BuscarByField("CodigoBarra", codigo).FirstOrDefault()
        ' A product that is not found or is deactivated clears the product fields, so
        ' AdicionarItem cannot go on with a product chosen earlier.
        If produto Is Nothing OrElse produto.Desativado Then
            DeliveryUtils.ShowInfo($"Produto de código [{codigo}] não foi encontrado.")
            LimparProduto()
            Return False
        End If
        produtoSelecionado = produto
        txtProduto.Text = produto.Descricao
        txtProdutoPreco.Text = PrecoDoProduto(produto).ToString("N2")
        Return True
    End Function

    ''' <summary>The price of the table chosen (A, B, C when the product has one), else the sale price.</summary>
    Private Function PrecoDoProduto(produto As Mercadoria) As Decimal
        ' A table price of 0 or less counts as missing. With table B chosen and PrecoB = 0, the
        ' product's sale price is returned.
        Select Case cbxProdutoTabelaPreco.SelectedIndex
            Case 1 : If produto.PrecoA > 0 Then Return produto.PrecoA
            Case 2 : If produto.PrecoB > 0 Then Return produto.PrecoB
            Case 3 : If produto.PrecoC > 0 Then Return produto.PrecoC
        End Select
        Return produto.PrecoVenda
    End Function

    Private Sub LimparProduto()
        produtoSelecionado = Nothing
        txtProdutoCodigo.Text = ""
        txtProduto.Text = ""
        ' The price and quantity go back to "0,00" and "1" after each item, so the next product
        ' starts with quantity 1.
        txtProdutoPreco.Text = "0,00"
        txtProdutoQuantidade.Text = "1"
        If Not startView Then txtProdutoCodigo.Focus()
    End Sub

    ''' <summary>
    ''' The product chosen, in the quantity typed, becomes an item; a product with sides, flavours or
    ''' add-ons (or any product when notes are on) goes through frmDeliveryItemEditar first, and an
    ''' item cancelled there stays out.
    ''' </summary>
    Private Sub AdicionarItem()
        If produtoSelecionado Is Nothing Then
            ' A code typed without Enter is looked up here; if the lookup fails, nothing is added.
            If String.IsNullOrWhiteSpace(txtProdutoCodigo.Text) OrElse Not BuscarProduto(txtProdutoCodigo.Text.Trim()) Then Return
        End If
        ' The quantity is parsed with the current culture, so "0,5" is accepted as a half. Zero,
        ' negative numbers or text that does not parse stop here.
        Dim quantidade = ValorDe(txtProdutoQuantidade.Text)
        If quantidade <= 0 Then
            DeliveryUtils.ShowInfo("Informe a quantidade.")
            txtProdutoQuantidade.Focus()
            Return
        End If
        Dim produto = produtoSelecionado
        Dim item As New DeliveryItem(pedido.Uuid) With {
            .Codigo = produto.ID,
            .CodigoExibicao = If(String.IsNullOrWhiteSpace(produto.Codigo), produto.ID.ToString(), produto.Codigo),
            .Descricao = produto.Descricao,
            .Categoria = produto.Grupo,
            .Quantidade = quantidade,
            .Preco = ValorDe(txtProdutoPreco.Text),
            .Pizza = produto.Restaurante_Pizza,
            .Mercadoria = produto,
            .DataHoraRegistro = DateTime.Now}
        ' The item's total is set before the edit dialog opens, so the dialog starts from the
        ' price times the quantity.
        item.SetTotal()

        Dim temOpcoes = (produto.TemAcompanhamento AndAlso produto.QuantidadeAcompanhamentos > 0) OrElse produto.PerguntarAdicional
        If temOpcoes OrElse MireriaConfig.BAR_HabilitarObservacao Then
            Using frm As New frmDeliveryItemEditar(item, produto)
                ' When the edit dialog is cancelled, the method returns before the item gets an
                ' order number or joins the list, and the product stays selected for another try.
                If frm.ShowDialog(Me) <> DialogResult.OK Then Return
            End Using
        End If

        ' The new number is one above the highest in use, not the count of items. With items
        ' numbered 1, 2 and 5, the next is 6, because removing an item does not renumber the
        ' others.
        item.Ordem = If(pedido.Itens.Count = 0, 1, pedido.Itens.Max(Function(i) i.Ordem) + 1)
        pedido.Itens.Add(item)
        LimparProduto()
        AtualizarGrid()
    End Sub

    Private Function ItemSelecionado() As DeliveryItem
        If dataGridItens.CurrentRow Is Nothing Then Return Nothing
        ' The grid rows are bound to DeliveryLancamentoItemGridRow, whose ItemBase is the order's
        ' own item object, so editing it changes the order directly.
        Return TryCast(dataGridItens.CurrentRow.DataBoundItem, DeliveryLancamentoItemGridRow)?.ItemBase
    End Function

    Private Sub EditarItem()
        Dim item = ItemSelecionado()
        ' Cancelled items cannot be edited; the product is read again by the item's code for the
        ' dialog's options.
        If item Is Nothing OrElse item.Cancelado Then Return
        Dim produto = context.Produtos.BuscarById(item.Codigo)
        Using frm As New frmDeliveryItemEditar(item, produto, True)
            If frm.ShowDialog(Me) <> DialogResult.OK Then Return
        End Using
        AtualizarGrid()
    End Sub

    Private Sub DetalhesItem()
        Dim item = ItemSelecionado()
        If item Is Nothing Then Return
        Using frm As New frmDeliveryItemDetalhes(item)
            frm.ShowDialog(Me)
        End Using
    End Sub

    Private Sub ExcluirItem()
        Dim item = ItemSelecionado()
        If item Is Nothing Then Return
        If Utils.MsgUtils.MsgPergunta($"Excluir o item {item.Ordem} - {item.Descricao}?", False) <> DialogResult.Yes Then Return
        ' Deleting removes the item from the list, and because Salvar rewrites every item of the
        ' order, the item is also gone from the database after the next save.
        pedido.Itens.Remove(item)
        AtualizarGrid()
    End Sub

    ''' <summary>A cancelled item stays in the order (for the kitchen and the record) outside its total.</summary>
    Private Sub CancelarItem()
        Dim item = ItemSelecionado()
        If item Is Nothing OrElse item.Cancelado Then Return
        If Utils.MsgUtils.MsgPergunta($"Cancelar o item {item.Ordem} - {item.Descricao}?", False) <> DialogResult.Yes Then Return
        ' The item stays in the list, marked cancelled and tagged with the time and the current
        ' attendant's name. An audit entry with the description and the item's total is added to
        ' listAuditoriasTemp.
        item.Cancelado = True
        item.CanceladoDataHora = DateTime.Now
        item.CanceladoUsuarioNome = If(atendenteSelecionado?.Nome, "")
        listAuditoriasTemp.Add(New Dictionary(Of String, Object) From {{"acao", "CANCELAMENTO_ITEM_DELIVERY"}, {"item", item.Descricao}, {"valor", item.Total}, {"usuario", item.CanceladoUsuarioNome}})
        AtualizarGrid()
    End Sub

    ''' <summary>The last order of the client, its items listed to be put into this one.</summary>
    Private Sub RepetirUltimoPedido()
        If clienteSelecionado Is Nothing Then
            DeliveryUtils.ShowInfo("Selecione o cliente.")
            Return
        End If
        ' The query takes the client's most recent order by date and time, leaving out the order
        ' open here. Items that are cancelled (Cancelado null or 0 counts as not cancelled) are
        ' not offered.
        Dim ultimo = context.Delivery.BuscarAlternativo("ClienteId = @cliente AND Uuid <> @uuid ORDER BY DataHora DESC LIMIT 1",
                                                        New Dictionary(Of String, Object) From {{"@cliente", clienteSelecionado.ID}, {"@uuid", pedido.Uuid}}).FirstOrDefault()
        If ultimo Is Nothing Then
            DeliveryUtils.ShowInfo("O cliente não tem pedido anterior.")
            Return
        End If
        Dim itens = context.DeliveryItens.BuscarAlternativo("DeliveryUuid = @uuid AND (Cancelado IS NULL OR Cancelado = 0)",
                                                            New Dictionary(Of String, Object) From {{"@uuid", ultimo.Uuid}}).OrderBy(Function(i) i.Ordem).ToList()
        Dim linhas = itens.Select(Function(i) New DeliveryUltimoPedidoGridRow(i)).ToList()
        ' A dialog is built on the spot to list the items. Enter (through AcceptButton), F3 or the
        ' button confirms; Escape cancels.
        Using frm As New Form With {.Text = $"Último pedido - {ultimo.DataHora:dd/MM/yyyy HH:mm} - R$ {ultimo.Total:N2}", .StartPosition = FormStartPosition.CenterParent,
                                    .Size = New Size(560, 360), .MinimizeBox = False, .MaximizeBox = False, .KeyPreview = True}
            Dim grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .RowHeadersVisible = False,
                                               .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
            Dim repetir As New Button With {.Text = "F3 - Repetir itens", .Dock = DockStyle.Bottom, .Height = 32, .DialogResult = DialogResult.OK}
            frm.Controls.Add(grid)
            frm.Controls.Add(repetir)
            frm.AcceptButton = repetir
            ' KeyPreview is on, so these keys reach the form even while the grid has focus;
            ' setting DialogResult closes the modal dialog.
            AddHandler frm.KeyUp, Sub(s, ev)
                                      If ev.KeyCode = Keys.F3 Then frm.DialogResult = DialogResult.OK
                                      If ev.KeyCode = Keys.Escape Then frm.DialogResult = DialogResult.Cancel
                                  End Sub
            ' The grid is filled on Shown, after the form and grid exist on screen.
            AddHandler frm.Shown, Sub() DeliveryUtils.DataGridPopulate(grid, linhas)
            If frm.ShowDialog(Me) <> DialogResult.OK Then Return
        End Using
        For Each anterior In itens
            ' Each copy gets a new Uuid, this order's Uuid and ID 0, so Salvar inserts it as a new
            ' row instead of touching the old order's item.
            Dim item = CType(anterior.Clone(), DeliveryItem)
            item.Uuid = Guid.NewGuid().ToString()
            item.DeliveryUuid = pedido.Uuid
            item.ID = 0
            ' The sub-items are read again from the database by the old item's Uuid, then given
            ' new Uuids and pointed at the copy, so the old order's sub-items stay where they are.
            item.SubItens = context.DeliveryItemAdicionais.BuscarAlternativo("ItemUuid = @uuid", New Dictionary(Of String, Object) From {{"@uuid", anterior.Uuid}})
            item.SubItens.ForEach(Sub(s)
                                      s.Uuid = Guid.NewGuid().ToString()
                                      s.ItemUuid = item.Uuid
                                      s.ID = 0
                                  End Sub)
            ' The copy is marked as not printed and gets the current time, then takes the next
            ' order number after the items already here.
            item.Impresso = False
            item.DataHoraRegistro = DateTime.Now
            item.Ordem = If(pedido.Itens.Count = 0, 1, pedido.Itens.Max(Function(i) i.Ordem) + 1)
            pedido.Itens.Add(item)
        Next
        AtualizarGrid()
    End Sub

    Private Sub AtualizarGrid()
        Dim exibirCancelados = MireriaConfig.ExibirItemCancelado_Delivery
        ' Cancelled items are listed only when the configuration asks for it; they are still
        ' counted among the order's items either way.
        Dim linhas = pedido.Itens.Where(Function(i) exibirCancelados OrElse Not i.Cancelado).Select(Function(i) New DeliveryLancamentoItemGridRow(i)).ToList()
        DeliveryUtils.DataGridPopulate(dataGridItens, linhas)
        For Each linha As DataGridViewRow In dataGridItens.Rows
            ' Rows of cancelled items are painted red so they stand out from the items being
            ' charged.
            If CType(linha.DataBoundItem, DeliveryLancamentoItemGridRow).ItemBase.Cancelado Then linha.DefaultCellStyle.ForeColor = Color.Red
        Next
        AtualizarTotais()
    End Sub

#End Region

#Region "Fechamento"

    Private Shared Function DescricaoForma(forma As FormaPagtoEnum) As String
        Return ViewModels.Util.DataGrid.LinhaGridUtil(Of Object).GetEnumDescription(forma)
    End Function

    Private Function FormaSelecionada() As FormaPagtoEnum
        For Each forma As FormaPagtoEnum In System.Enum.GetValues(GetType(FormaPagtoEnum))
            ' The selected combo text is compared with each description; with nothing selected, no
            ' description matches and NENHUM is returned.
            If DescricaoForma(forma) = CStr(cbxFormaPagamento.SelectedItem) Then Return forma
        Next
        Return FormaPagtoEnum.NENHUM
    End Function

    ''' <summary>The payment code (006's DeliveryPagamento.CodigoEnum) of each form of payment of this screen.</summary>
    Private Shared Function CodigoDaForma(forma As FormaPagtoEnum) As DeliveryPagamento.CodigoEnum
        ' The forms of this screen map one-to-one onto payment codes; FormaDoCodigo walks the same
        ' mapping backwards.
        Select Case forma
            Case FormaPagtoEnum.DINHEIRO : Return DeliveryPagamento.CodigoEnum.DIN
            Case FormaPagtoEnum.CARTAO : Return DeliveryPagamento.CodigoEnum.CARD
            Case FormaPagtoEnum.PIX_OFF : Return DeliveryPagamento.CodigoEnum.PIX_OFF
            Case FormaPagtoEnum.DUPLICATA : Return DeliveryPagamento.CodigoEnum.DUPLICATA
        End Select
        Return DeliveryPagamento.CodigoEnum.NENHUM
    End Function

    Private Shared Function FormaDoCodigo(codigo As DeliveryPagamento.CodigoEnum) As FormaPagtoEnum
        For Each forma As FormaPagtoEnum In System.Enum.GetValues(GetType(FormaPagtoEnum))
            If forma <> FormaPagtoEnum.NENHUM AndAlso CodigoDaForma(forma) = codigo Then Return forma
        Next
        Return FormaPagtoEnum.NENHUM
    End Function

    Private Function Troco() As Double
        ' Change applies only to cash. For example, a total of 47,50 and "troco para" 50,00 gives
        ' 2,50; an empty amount would give a negative value, which Math.Max turns into 0.
        If FormaSelecionada() <> FormaPagtoEnum.DINHEIRO Then Return 0
        Return Math.Max(0, Math.Round(ValorDe(txtTrocoPara.Text) - pedido.Total, 2))
    End Function

    Private Sub AtualizarTotais()
        ' pedido.SetTotal runs first because the labels and Troco read the totals it leaves on the
        ' order.
        pedido.SetTotal()
        lblSubTotal.Text = pedido.Subtotal.ToString("N2")
        lblDesconto.Text = pedido.Desconto.ToString("N2")
        lblTotal.Text = pedido.Total.ToString("N2")
        lblTroco.Text = Troco().ToString("N2")
    End Sub

    ''' <summary>Asks before dropping the order being entered.</summary>
    Private Sub Cancelar()
        If Utils.MsgUtils.MsgPergunta("Deseja realmente cancelar o lançamento do pedido?", False) <> DialogResult.Yes Then Return
        ' The order object is not rolled back; the caller tells a cancelled order from a finished
        ' one only by DialogResult.Cancel.
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' F3: checks the order (client, address unless taken away, items, attendant, form of payment,
    ''' enough for the change), saves it as a pending delivery with its items, their sides and
    ''' add-ons and its payment, and prints it.
    ''' </summary>
    Private Sub Finalizar()
        ' The fee box is committed first, since F3 can be pressed while the focus is still in it
        ' and its Leave would not have run yet.
        txtTaxaEntregaValor_Leave(txtTaxaEntregaValor, EventArgs.Empty)
        If String.IsNullOrWhiteSpace(pedido.ClienteNome) Then
            DeliveryUtils.ShowInfo("Informe o cliente do pedido.")
            txtClienteTelefone.Focus()
            Return
        End If
        If Not checkBoxRetirada.Checked AndAlso String.IsNullOrWhiteSpace(pedido.EntregaEndereco) Then
            DeliveryUtils.ShowInfo("Informe o endereço de entrega (Alt+E) ou marque a retirada pelo cliente.")
            Return
        End If
        ' An order whose items are all cancelled counts as having none.
        If Not pedido.Itens.Any(Function(i) Not i.Cancelado) Then
            DeliveryUtils.ShowInfo("O pedido não tem itens.")
            txtProdutoCodigo.Focus()
            Return
        End If
        If atendenteSelecionado Is Nothing Then
            DeliveryUtils.ShowInfo("Informe o atendente.")
            txtAtendenteCodigo.Focus()
            Return
        End If
        Dim forma = FormaSelecionada()
        If forma = FormaPagtoEnum.NENHUM Then
            DeliveryUtils.ShowInfo("Informe a forma de pagamento.")
            cbxFormaPagamento.Focus()
            Return
        End If
        AtualizarTotais()
        Dim trocoPara = ValorDe(txtTrocoPara.Text)
        ' An amount of 0 means no change is wanted. Only an amount that is above 0 but below the
        ' total is refused, so 40,00 for a total of 47,50 is rejected, while 0,00 or 50,00 passes.
        If forma = FormaPagtoEnum.DINHEIRO AndAlso trocoPara > 0 AndAlso trocoPara < pedido.Total Then
            DeliveryUtils.ShowInfo($"O valor para troco ({trocoPara:N2}) é menor que o total do pedido ({pedido.Total:N2}).")
            txtTrocoPara.Focus()
            Return
        End If

        pedido.AtendenteId = atendenteSelecionado.ID
        pedido.AtendenteNome = atendenteSelecionado.Nome
        ' The store unit comes from the attendant, or from the session's seller when the attendant
        ' has none.
        pedido.EmpresaUnidade = If(atendenteSelecionado.Loja, Util.Sessao.VendedorLogado?.Loja)
        pedido.Observacao = TextObservacao.Text
        pedido.EntregaPontoReferencia = txtClientePontoReferencia.Text
        ' A pickup has no delivery person; a delivery is delivered by the restaurant's own staff.
        pedido.EntregadorOrigemChoice = If(checkBoxRetirada.Checked, DataManager.Modelo.Delivery.EntregadorOrigemEnum.NENHUM, DataManager.Modelo.Delivery.EntregadorOrigemEnum.RESTAURANTE)
        ' Any earlier payments are replaced by a single payment of the whole total, with the
        ' change amount and change kept only for cash.
        pedido.Pagamentos = New List(Of DeliveryPagamento) From {
            New DeliveryPagamento(pedido.Uuid, "") With {.CodigoChoice = CodigoDaForma(forma), .Descricao = DescricaoForma(forma).Substring(4),
                                                       .Valor = pedido.Total, .TrocoPara = If(forma = FormaPagtoEnum.DINHEIRO, trocoPara, 0), .Troco = Troco()}}
        ' The order is saved before printing, so a printing error leaves it stored; the error is
        ' shown, and the form still closes with OK.
        Salvar()
        Try
            Call New Impressao.ComprovanteDelivery().Imprimir(pedido)
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "O pedido foi salvo, mas não foi impresso. Erro: ")
        End Try
        DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Writes the order: a new one is inserted, one being edited updated, and its items, sub-items
    ''' and payments written again in full.
    ''' </summary>
    Private Sub Salvar()
        Dim porPedido = New Dictionary(Of String, Object) From {{"@uuid", pedido.Uuid}}
        ' ID 0 means the order has never been inserted; Inserir returns the new ID, which is
        ' written back to the order.
        If pedido.ID = 0 Then
            pedido.ID = context.Delivery.Inserir(pedido)
        Else
            context.Delivery.Atualizar(pedido)
            ' The old sub-items are deleted through the item Uuids read from the database, so this
            ' has to run before the items themselves are deleted.
            For Each antigo In context.DeliveryItens.BuscarAlternativo("DeliveryUuid = @uuid", porPedido)
                ' Single quotes in the Uuid are doubled so that the value stays inside one quoted
                ' string in the condition.
                context.DeliveryItemAdicionais.Deletar($"ItemUuid = '{antigo.Uuid.Replace("'", "''")}'")
            Next
            context.DeliveryItens.Deletar($"DeliveryUuid = '{pedido.Uuid.Replace("'", "''")}'")
            context.DeliveryPagamentos.Deletar($"DeliveryUuid = '{pedido.Uuid.Replace("'", "''")}'")
        End If
        ' Every item in memory is inserted again, cancelled ones included, and each sub-item is
        ' pointed at its item's Uuid before it is inserted. The IDs returned replace the old ones.
        For Each item In pedido.Itens
            item.DeliveryUuid = pedido.Uuid
            item.ID = context.DeliveryItens.Inserir(item)
            For Each subItem In item.SubItens
                subItem.ItemUuid = item.Uuid
                subItem.ID = context.DeliveryItemAdicionais.Inserir(subItem)
            Next
        Next
        ' The payments are inserted after the items, each one pointed at this order's Uuid.
        For Each pagamento In pedido.Pagamentos
            pagamento.DeliveryUuid = pedido.Uuid
            pagamento.ID = context.DeliveryPagamentos.Inserir(pagamento)
        Next
    End Sub

#End Region

End Class
