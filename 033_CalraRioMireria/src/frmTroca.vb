' Runs a product exchange. The operator finds an earlier sale by fiscal document or order number,
' or works without one and types the returned goods by hand. The operator then marks what comes
' back, adds any goods the customer takes, and closes the exchange in one of three ways. Returned
' lines sit in dgvMercadorias and are keyed in listaTrocados by the grid's ID column, while goods
' taken sit in dgvVendidos and are keyed in listaVendidos by a fresh GUID. Each grid change calls
' Calcular, which sets the three totals and raises onValorAlterado, and the form's own handler
' then shows the totals and enables only the closing buttons that fit the balance. Each closing
' button saves a return order through SalvarDevolucao, then records credit, a cash outflow or a
' new sale, and closes with DialogResult.OK.
Imports Mireria.Configuracao.Modelos.Tipos
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports PrintManager

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmTroca
    Inherits System.Windows.Forms.Form

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents DataGridViewTextBoxColumn19 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn20 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn21 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnPagarDiferenca As System.Windows.Forms.Button
    Friend WithEvents btnSalvaCredito As System.Windows.Forms.Button
    Friend WithEvents btnDevolverValor As System.Windows.Forms.Button
    Friend WithEvents pnlmain As System.Windows.Forms.Panel
    Friend WithEvents pnldadosvenda As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPesquisarMercadoria As System.Windows.Forms.TextBox
    Friend WithEvents txtPesquisarMercadoriaVendida As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents barraTitulo As Global.Alrarel.BarraDeTitulo.BarraTitulo
    Friend WithEvents CodigoVendido As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ref As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DescricaoVendido As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Tamanho As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Cor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents QuantidadeVendido As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrecoVendido As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Serial As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IDVendido As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvMercadorias As System.Windows.Forms.DataGridView
    Friend WithEvents lbF2Pesquisa As System.Windows.Forms.Label
    Friend WithEvents lbF1Pesquisa As System.Windows.Forms.Label
    ''' <summary>
    ''' Each Rows.Add on dgvMercadorias passes twelve positional values in the order of these twelve
    ''' declarations, from CodigoMercadoria to ID. Quantidade, QtdDevolvida and QtdDevolver are
    ''' therefore the cells read through the index constants, and ID holds the listaTrocados key.
    ''' </summary>
    Friend WithEvents CodigoMercadoria As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Referencia As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Mercadoria As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Quantidade As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents QtdDevolvida As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents QtdDevolver As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrecoVenda As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Total As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TamanhoTrocado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CorTrocado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SerialTrocado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' The sale being exchanged. It is set by CarregarVenda and cleared in AVULSO mode, and when it
    ''' is Nothing, VendedorID falls back to idVendedor in both orders built below.
    ''' </summary>
    Private pedidoOrigemTroca As Pedido
    ''' <summary>
    ''' Built only when the difference is paid, holding the goods taken as its items.
    ''' </summary>
    Private pedidoNovo As Pedido
    ''' <summary>
    ''' This and the other controllers assigned in Load all share the same local connection string,
    ''' so none of them exists before the form loads.
    ''' </summary>
    Private controleVenda As ControlePedido
    ''' <summary>
    ''' Nothing until assigned, so any use before then receives Nothing instead of text.
    ''' </summary>
    Private cnx As String
    Private controleMercadoria As Global.Mireria.DataManager.Controle.ControleMercadoria
    Private ControleMercadoriaLoja As Global.Mireria.DataManager.Controle.ControleMercadoriaLoja
    Private controleItem As ControlePedidoItem
    ''' <summary>
    ''' These are column positions, not column names. Moving or inserting a column in the designer
    ''' makes them read a different cell, so all three must be updated together.
    ''' </summary>
    Private Const INDEX_COLUNA_DEVOLVIDA As Integer = 4
    Private Const INDEX_COLUNA_DEVOLVER As Integer = 5
    Private Const INDEX_COLUNA_QUANTIDADE As Integer = 3
    Private Const PAGAR_DIFERENCA As String = "PAGAR DIFERENÇA"
    Private Const DEVOLVER_VALOR As String = "DEVOLVER VALOR"
    Private Const SALVAR_CREDITO As String = "SALVAR CRÉDITO"
    ''' <summary>
    ''' The third search choice. Selecting it is detected by comparing the combo box's item text
    ''' with this constant.
    ''' </summary>
    Private Const MODO_AVULSO As String = "AVULSO"
    ''' <summary>
    ''' Holds DateTime.MinValue until assigned, so an unset registration time reads as the minimum
    ''' date rather than Nothing.
    ''' </summary>
    Private dataRegistro As DateTime
    ''' <summary>
    ''' The product found for taking in exchange, waiting for its quantity. It is reset to Nothing
    ''' after confirmation, so a second Enter on quantity fails validation until a new search is
    ''' made.
    ''' </summary>
    Private mMercadoria As Global.Mireria.DataManager.Modelo.Mercadoria
    ''' <summary>
    ''' The AVULSO counterpart of mMercadoria, with the same reset after each confirmation.
    ''' </summary>
    Private mMercadoriaAvulso As Global.Mireria.DataManager.Modelo.Mercadoria
    Private mMercadoriaLoja As Global.Mireria.DataManager.Modelo.MercadoriaLoja
    Private mMercadoriaAvulsoLoja As Global.Mireria.DataManager.Modelo.MercadoriaLoja
    ''' <summary>
    ''' Unlike the two keyed dictionaries below, a List accepts the same item more than once and
    ''' keeps insertion order.
    ''' </summary>
    Private listaMercadorias As List(Of PedidoItem)
    ''' <summary>
    ''' With String keys, each key holds one item. Dictionary.Add throws on a repeated key, while
    ''' the indexer silently overwrites the earlier item.
    ''' </summary>
    Private listaVendidos As Dictionary(Of String, PedidoItem)
    ''' <summary>
    ''' Same key rules as listaVendidos: one item per key, Add throws on a repeat, the indexer
    ''' overwrites.
    ''' </summary>
    Private listaTrocados As Dictionary(Of String, PedidoItem)
    Private chaveVendaTroca As String
    ''' <summary>
    ''' Friend, so any class in the assembly can read or overwrite these totals. Each is 0 until
    ''' assigned.
    ''' </summary>
    Friend ValorTroca As Decimal
    Friend ValorVendido As Decimal
    Friend ValorSaldo As Decimal
    ''' <summary>
    ''' False by default, as are bloquearCalculo and TabelaSelecionada, until code sets them.
    ''' </summary>
    Private pararPesquisa As Boolean
    Private mTabela As Global.Mireria.Configuracao.Modelos.Tipos.Preco
    ''' <summary>
    ''' Starts at 0, as does IDVendaOriginal. The field alone cannot tell 0 apart from a value never
    ''' set.
    ''' </summary>
    Private idVendedor As Integer
    ''' <summary>
    ''' While True, Calcular returns at once, leaving the totals, the label texts and the button
    ''' states as they were.
    ''' </summary>
    Private bloquearCalculo As Boolean
    Private mPedidoDevolucao As Pedido
    Private mClienteSelecionado As Cliente
    ''' <summary>
    ''' ID of the loaded sale, or 0 in AVULSO mode. It is narrowed with CInt where it is copied into
    ''' the return order and the credit record.
    ''' </summary>
    Private IDVendaOriginal As Long
    Private TabelaSelecionada As Boolean
    Private Const QUANTIDADE_CARACTERES As Integer = 48
    Private Const TAMANHO_FONTE As Integer = 8
    ''' <summary>
    ''' Dim at class level declares a Private field. It stays Nothing until a table is assigned.
    ''' </summary>
    Dim DtTableMercadoria As DataTable
    Private mDriver As Global.Mireria.DataManager.Driver.Driver(Of Object)
    ''' <summary>
    ''' Handlers run synchronously inside RaiseEvent, so a slow or throwing handler delays or breaks
    ''' the code that raised it. With no handler attached, RaiseEvent does nothing.
    ''' </summary>
    Public Event onValorAlterado As onValorAlteradoEventHandler
    Private mControleCliente As ControleCliente

    Dim mControleConfiguracaoGeral As ControleConfiguracaoGeral
    Private listaLinhasCabecalho As List(Of LinhaCabecalho)
    Private listaLinhas As List(Of LinhaImpressao)
    Private trocaBrivevoPagarDiferenca As Pedido
    Private mControleMercadoria As Global.Mireria.DataManager.Controle.ControleMercadoria
    Private mControleMercadoriaLoja As Global.Mireria.DataManager.Controle.ControleMercadoriaLoja
    ''' <summary>Raised whenever the exchange's totals change (returned, taken, balance).</summary>
    Public Delegate Sub onValorAlteradoEventHandler(valorTroca As Decimal, valorVendido As Decimal, valorSaldo As Decimal)

    ''' <summary>
    ''' The second search choice. Picking it makes PesquisarVenda match the sale's ID column instead
    ''' of a fiscal number.
    ''' </summary>
    Private Const TIPO_PEDIDO As String = "PEDIDO"

    ''' <summary>
    ''' The collections are created here rather than in Load because Calcular, called from Load,
    ''' sums listaVendidos.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        listaMercadorias = New List(Of PedidoItem)
        listaVendidos = New Dictionary(Of String, PedidoItem)
        listaTrocados = New Dictionary(Of String, PedidoItem)
    End Sub

    ''' <summary>The fiscal document's name the sale is looked up by.</summary>
    Private Function GetTipoDocumento() As String
        ' The checks run in order, so NFC-e wins over SAT and SAT wins over MEI. The text only
        ' labels the first search choice, because PesquisarVenda decides its column from the same
        ' settings, not from this text.
        If MireriaConfig.NFCe_Ativado Then Return "NFC-e"
        If MireriaConfig.SAT_Ativado Then Return "SAT/MF-e"
        If MireriaConfig.MEI_Ativado Then Return "NÚMERO DOC"
        Return "CUPOM FISCAL"
    End Function

    Private Sub frmTroca_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The connection string is fetched before anything else because every controller built
        ' next takes it.
        cnx = DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionLocal
        controleVenda = New ControlePedido(cnx)
        controleItem = New ControlePedidoItem(cnx)
        controleMercadoria = New Global.Mireria.DataManager.Controle.ControleMercadoria(cnx)
        mControleCliente = New ControleCliente(cnx)
        ' Taken once when the form opens, so the return order's LancamentoDataHora records the
        ' opening time, not the time of saving.
        dataRegistro = Date.Now
        ' The logged seller becomes the order's seller whenever no original sale is loaded.
        idVendedor = CInt(Util.Sessao.VendedorLogado.ID)
        cbTipoPesquisa.Items.AddRange(New Object() {GetTipoDocumento(), TIPO_PEDIDO, MODO_AVULSO})
        cbTipoPesquisa.SelectedIndex = 0
        ' With both grids empty, every total is 0, so all three closing buttons start disabled:
        ' the difference needs goods taken, and credit or refund needs a positive balance.
        Calcular()
    End Sub

    Private Sub frmTroca_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        ' Each shortcut acts only when its target panel or button is enabled, so a key cannot
        ' close the exchange in a way the balance rules have disabled.
        Select Case e.KeyCode
            Case Keys.F1
                If pnlAvulso.Enabled Then txtPesquisarMercadoria.Focus()
            Case Keys.F2
                If pnldevolvidos.Enabled Then txtPesquisarMercadoriaVendida.Focus()
            Case Keys.F5
                If btnDevolverValor.Enabled Then btnDevolverValor.PerformClick()
            Case Keys.F7
                If btnSalvaCredito.Enabled Then btnSalvaCredito.PerformClick()
            Case Keys.F9
                If btnPagarDiferenca.Enabled Then btnPagarDiferenca.PerformClick()
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

    Private Sub cbTipoPesquisa_SelectedValueChanged(sender As Object, e As EventArgs) Handles cbTipoPesquisa.SelectedValueChanged
        Dim avulso = CStr(cbTipoPesquisa.SelectedItem) = MODO_AVULSO
        ' Without the original sale the goods returned are typed one by one.
        pnlAvulso.Enabled = avulso
        txtFiltro.Enabled = Not avulso
        ' Without an original sale, IDVendaOrigem and the credit's Pedido are saved as 0, and the
        ' goods-taken panel is opened directly.
        If avulso Then
            pedidoOrigemTroca = Nothing
            IDVendaOriginal = 0
            pnldevolvidos.Enabled = True
        End If
    End Sub

    Private Sub cbTipoPesquisa_KeyUp(sender As Object, e As KeyEventArgs) Handles cbTipoPesquisa.KeyUp
        If e.KeyCode <> Keys.Enter Then Return
        ' Enter moves the cursor into whichever input the chosen mode has enabled.
        If pnlAvulso.Enabled Then txtPesquisarMercadoria.Focus() Else txtFiltro.Focus()
    End Sub

    Private Sub txtFiltro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFiltro.KeyPress
        e.Handled = DigitacaoNumerica.Numeros(e, txtFiltro.Text)
    End Sub

    Private Sub txtFiltro_KeyUp(sender As Object, e As KeyEventArgs) Handles txtFiltro.KeyUp
        ' An empty filter is ignored, so Enter on a blank box does not run a query.
        If e.KeyCode = Keys.Enter AndAlso txtFiltro.Text <> "" Then PesquisarVenda()
    End Sub

    ''' <summary>
    ''' The earlier sale by its number (the fiscal document's or the order's); several sales with
    ''' that number (series, registers) are offered in frmTrocaSelecionarOrigem.
    ''' </summary>
    Private Sub PesquisarVenda()
        Dim numero As Long
        ' Text that is not a whole number, or one too large for Long, ends the search with no
        ' message.
        If Not Long.TryParse(txtFiltro.Text, numero) Then Return
        Dim campo As String
        ' ORDER matches the sale's ID. NFC-e and SAT both match NFCe_NRO, and any other setup
        ' matches NumeroCupomFiscal.
        If CStr(cbTipoPesquisa.SelectedItem) = TIPO_PEDIDO Then
            campo = "ID"
        ElseIf MireriaConfig.NFCe_Ativado OrElse MireriaConfig.SAT_Ativado Then
            campo = "NFCe_NRO"
        Else
            campo = "NumeroCupomFiscal"
        End If
        ' The cupom field is compared as text and the others as the parsed number. For example, a
        ' typed "0042" is sent as "0042" for a cupom and as 42 otherwise. Passing it as a
        ' parameter keeps the typed value out of the query text.
        Dim parametros As New Dictionary(Of String, Object) From {{"@numero", If(campo = "NumeroCupomFiscal", CObj(txtFiltro.Text), CObj(numero))}}
        ' Cancelled sales are excluded, so a cancelled sale cannot be exchanged.
        Dim vendas = controleVenda.BuscarAlternativo($"{campo} = @numero AND Cancelado = 0", parametros)
        If vendas.Count = 0 Then
            MessageBox.Show("Venda não encontrada.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        Dim venda = vendas(0)
        ' One match loads at once. With several, the chooser shows each sale's time, ID and an
        ' origin column, which is the NFC-e series, the MEI cashier code or the store name.
        If vendas.Count > 1 Then
            Dim origens = vendas.Select(Function(v) New frmTrocaSelecionarOrigem.OrigemRegistro With {.Data = v.HoraVenda.ToString("dd/MM/yyyy HH:mm"), .ID = v.ID,
                .Origem = If(MireriaConfig.NFCe_Ativado, v.NFCe_Serie, If(MireriaConfig.MEI_Ativado, CStr(v.UsuarioCaixaCod), v.LojaOrigem))}).ToList()
            Using selecionar As New frmTrocaSelecionarOrigem(origens)
                ' Cancelling the chooser leaves the screen exactly as it was.
                If selecionar.ShowDialog(Me) <> DialogResult.OK Then Return
                venda = vendas.First(Function(v) CStr(v.ID) = selecionar.OrigemSelecionada)
            End Using
        End If
        CarregarVenda(venda)
    End Sub

    ''' <summary>The sale's items go to the grid of goods returned, each with what may still be returned.</summary>
    Private Sub CarregarVenda(venda As Pedido)
        pedidoOrigemTroca = venda
        IDVendaOriginal = venda.ID
        ' The customer and the seller are looked up only for positive IDs. A 0 leaves them
        ' Nothing, and that Nothing later falls back to 0, "CONSUMIDOR" or the logged seller.
        mClienteSelecionado = If(venda.ClienteID > 0, mControleCliente.BuscarById(venda.ClienteID), Nothing)
        Dim vendedor = If(venda.VendedorID > 0, DataManager.Util.ControleFactory(Of Vendedor).GetLocal().BuscarById(venda.VendedorID), Nothing)
        ' Only lines that are not cancelled are loaded, and they replace whatever list was held
        ' before.
        listaMercadorias = controleItem.BuscarAlternativo("PedidoID = @pedido AND Cancelado = 0", New Dictionary(Of String, Object) From {{"@pedido", venda.ID}})
        ' Both the grid and listaTrocados are emptied before refilling, so a second search
        ' replaces the first sale's lines instead of adding to them.
        dgvMercadorias.Rows.Clear()
        listaTrocados.Clear()
        For Each item In listaMercadorias
            ' QtdDevolver and Total start at 0, so nothing counts as returned until the operator
            ' types a quantity. The last value is the line's ID as text, the key that
            ' SalvarDevolucao uses to find the line again.
            dgvMercadorias.Rows.Add(item.MercadoriaID, item.CodigoBarras, item.DescricaoItem, item.Quantidade, item.QuantidadeDevolvida, 0D, item.Preco, 0D, item.Tamanho, item.Cor, item.Serial, CStr(item.ID))
            ' The indexer is used rather than Add, so a repeated line ID overwrites instead of
            ' throwing.
            listaTrocados(CStr(item.ID)) = item
        Next
        lbDataHora.Text = ": " & venda.HoraVenda.ToString("dd/MM/yyyy HH:mm")
        ' The customer record's name is preferred, and the name typed on the sale is used when no
        ' record was found.
        lbCliente.Text = ": " & If(mClienteSelecionado?.RazaoSocial, venda.BarNomeCliente)
        lbVendedor.Text = ": " & vendedor?.Nome
        pnldevolvidos.Enabled = True
        Calcular()
    End Sub

    ''' <summary>The quantity returned of a line: at most what was sold and not yet returned.</summary>
    Private Sub dgvMercadorias_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMercadorias.CellEndEdit
        ' Edits to any other column pass through without validation or recalculation.
        If e.ColumnIndex <> INDEX_COLUNA_DEVOLVER Then Return
        Dim linha = dgvMercadorias.Rows(e.RowIndex)
        Dim devolver As Decimal
        ' What may still be returned is the sold quantity minus what earlier exchanges returned.
        ' For example, 3 sold with 1 already returned allows up to 2, so typing 2.5 or -1 shows
        ' the message and resets the cell to 0.
        Dim disponivel = CDec(linha.Cells(INDEX_COLUNA_QUANTIDADE).Value) - CDec(linha.Cells(INDEX_COLUNA_DEVOLVIDA).Value)
        If Not Decimal.TryParse(CStr(linha.Cells(INDEX_COLUNA_DEVOLVER).Value), devolver) OrElse devolver < 0 OrElse devolver > disponivel Then
            MessageBox.Show($"Quantidade inválida: podem ser devolvidas até {disponivel}.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            devolver = 0
        End If
        ' The value is written back as a Decimal, so Calcular and SalvarDevolucao read a number,
        ' never the typed text.
        linha.Cells(INDEX_COLUNA_DEVOLVER).Value = devolver
        Calcular()
    End Sub

    ''' <summary>A product by its code (ID) or bar code; Nothing, after telling, when there is none.</summary>
    Private Function BuscarMercadoria(codigo As String) As Global.Mireria.DataManager.Modelo.Mercadoria
        Dim id As Integer
        Dim mercadoria As Global.Mireria.DataManager.Modelo.Mercadoria = Nothing
        ' A numeric code is tried as the product ID first, and the bar code is searched only when
        ' no product has that ID. A 13-digit bar code exceeds the Integer range, fails TryParse
        ' and goes straight to the bar code search.
        If Integer.TryParse(codigo, id) Then mercadoria = controleMercadoria.BuscarById(id)
        If mercadoria Is Nothing AndAlso codigo <> "" Then
            mercadoria = controleMercadoria.BuscarAlternativo("CodigoBarra = @codigo", New Dictionary(Of String, Object) From {{"@codigo", codigo}}).FirstOrDefault()
        End If
        ' The message is shown here, so every caller just returns on Nothing.
        If mercadoria Is Nothing Then MessageBox.Show("Mercadoria não foi encontrada.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Return mercadoria
    End Function

    Private Sub txtPesquisarMercadoria_KeyUp(sender As Object, e As KeyEventArgs) Handles txtPesquisarMercadoria.KeyUp
        If e.KeyCode <> Keys.Enter Then Return
        mMercadoriaAvulso = BuscarMercadoria(txtPesquisarMercadoria.Text)
        If mMercadoriaAvulso Is Nothing Then Return
        lbAvulsoDescricaoMercadoria.Text = mMercadoriaAvulso.Descricao
        lbAvulsoPreco.Text = mMercadoriaAvulso.PrecoVenda.ToString("N2")
        lbAvulsoEstoqueMercadoria.Text = CStr(mMercadoriaAvulso.Estoque)
        ' The quantity defaults to 1, so pressing Enter twice returns one unit.
        txtAvulsoQuantidade.Text = "1"
        txtAvulsoQuantidade.Focus()
    End Sub

    Private Sub txtAvulsoQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAvulsoQuantidade.KeyPress
        e.Handled = DigitacaoNumerica.NumerosComPontuacao(e, txtAvulsoQuantidade.Text)
    End Sub

    Private Sub txtAvulsoQuantidade_KeyUp(sender As Object, e As KeyEventArgs) Handles txtAvulsoQuantidade.KeyUp
        If e.KeyCode = Keys.Enter Then btnAvulsoConfirmarMercadoria.PerformClick()
    End Sub

    ''' <summary>A product returned without its sale: all of the quantity typed is returned.</summary>
    Private Sub btnAvulsoConfirmarMercadoria_Click(sender As Object, e As EventArgs) Handles btnAvulsoConfirmarMercadoria.Click
        Dim quantidade As Decimal
        If mMercadoriaAvulso Is Nothing OrElse Not Decimal.TryParse(txtAvulsoQuantidade.Text, quantidade) OrElse quantidade <= 0 Then
            MessageBox.Show("Informe a mercadoria e a quantidade.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        ' Format "N" gives 32 hex digits with no hyphens. This key cannot equal the digits-only
        ' line IDs that CarregarVenda puts into listaTrocados.
        Dim chave = Guid.NewGuid().ToString("N")
        listaTrocados(chave) = NovoItem(mMercadoriaAvulso, quantidade)
        ' The row is added with the typed quantity as sold, 0 already returned and the whole
        ' quantity to return. The last cell holds the GUID, whose PedidoItem has ID 0, so
        ' SalvarDevolucao saves the returned line but updates no earlier sale.
        dgvMercadorias.Rows.Add(mMercadoriaAvulso.ID, mMercadoriaAvulso.Referencia, mMercadoriaAvulso.Descricao, quantidade, 0D, quantidade, mMercadoriaAvulso.PrecoVenda, 0D, mMercadoriaAvulso.Tamanho, mMercadoriaAvulso.Cor, txtAvulsoEdicao.Text, chave)
        mMercadoriaAvulso = Nothing
        txtPesquisarMercadoria.Clear()
        txtAvulsoQuantidade.Clear()
        lbAvulsoDescricaoMercadoria.Text = "Mercadoria..."
        Calcular()
        txtPesquisarMercadoria.Focus()
    End Sub

    Private Sub txtPesquisarMercadoriaVendida_KeyUp(sender As Object, e As KeyEventArgs) Handles txtPesquisarMercadoriaVendida.KeyUp
        If e.KeyCode <> Keys.Enter Then Return
        mMercadoria = BuscarMercadoria(txtPesquisarMercadoriaVendida.Text)
        If mMercadoria Is Nothing Then Return
        lbDescricaoMercadoria.Text = mMercadoria.Descricao
        lbPreco.Text = mMercadoria.PrecoVenda.ToString("N2")
        lbEstoqueMercadoria.Text = CStr(mMercadoria.Estoque)
        txtQuantidade.Text = "1"
        ' When the serial box is shown, the cursor stops there first, and Enter in it moves on to
        ' the quantity.
        If txtEdicao.Visible Then txtEdicao.Focus() Else txtQuantidade.Focus()
    End Sub

    Private Sub txtEdicao_KeyUp(sender As Object, e As KeyEventArgs) Handles txtEdicao.KeyUp
        If e.KeyCode = Keys.Enter Then txtQuantidade.Focus()
    End Sub

    Private Sub txtQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtQuantidade.KeyPress
        e.Handled = DigitacaoNumerica.NumerosComPontuacao(e, txtQuantidade.Text)
    End Sub

    Private Sub txtQuantidade_KeyUp(sender As Object, e As KeyEventArgs) Handles txtQuantidade.KeyUp
        If e.KeyCode = Keys.Enter Then btnConfirmarMercadoria.PerformClick()
    End Sub

    ''' <summary>A product the customer takes in exchange.</summary>
    Private Sub btnConfirmarMercadoria_Click(sender As Object, e As EventArgs) Handles btnConfirmarMercadoria.Click
        Dim quantidade As Decimal
        If mMercadoria Is Nothing OrElse Not Decimal.TryParse(txtQuantidade.Text, quantidade) OrElse quantidade <= 0 Then
            MessageBox.Show("Informe a mercadoria e a quantidade.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        Dim chave = Guid.NewGuid().ToString("N")
        listaVendidos(chave) = NovoItem(mMercadoria, quantidade)
        ' Set after NovoItem because NovoItem leaves Serial empty. The same text also goes into
        ' the grid row.
        listaVendidos(chave).Serial = txtEdicao.Text
        ' The GUID key goes into the last cell, matching the key used in listaVendidos.
        dgvVendidos.Rows.Add(mMercadoria.ID, mMercadoria.Referencia, mMercadoria.Descricao, mMercadoria.Tamanho, mMercadoria.Cor, quantidade, mMercadoria.PrecoVenda, txtEdicao.Text, chave)
        mMercadoria = Nothing
        txtPesquisarMercadoriaVendida.Clear()
        txtQuantidade.Clear()
        txtEdicao.Clear()
        lbDescricaoMercadoria.Text = "Mercadoria..."
        Calcular()
        txtPesquisarMercadoriaVendida.Focus()
    End Sub

    ''' <summary>A sale's line of the product at its price, as the sale screen makes it.</summary>
    Private Function NovoItem(mercadoria As Global.Mireria.DataManager.Modelo.Mercadoria, quantidade As Decimal) As PedidoItem
        ' No discount is applied, so Preco, PrecoBruto and PrecoCupomFiscal are equal, and
        ' SubTotal and NFCe_ValorProd are the quantity times the price. For example, 2 × 49.90
        ' gives 99.80. The item's ID keeps its default until it is saved.
        Return New PedidoItem With {.MercadoriaID = mercadoria.ID, .DescricaoItem = mercadoria.Descricao, .Quantidade = quantidade, .QuantidadeTruncada = quantidade,
            .Preco = mercadoria.PrecoVenda, .PrecoBruto = mercadoria.PrecoVenda, .PrecoCupomFiscal = mercadoria.PrecoVenda, .SubTotal = quantidade * mercadoria.PrecoVenda,
            .NFCe_ValorProd = quantidade * mercadoria.PrecoVenda, .CodigoBarras = mercadoria.CodigoBarra, .Tamanho = mercadoria.Tamanho, .Cor = mercadoria.Cor, .Mercadoria = mercadoria}
    End Function

    ''' <summary>What is returned, what is taken and the balance (positive: the store owes the customer).</summary>
    Private Sub Calcular()
        If bloquearCalculo Then Return
        ValorTroca = 0
        ' Each row's Total is recomputed from the QtdDevolver and PrecoVenda cells and then
        ' summed, so the grid and ValorTroca always agree.
        For Each linha As DataGridViewRow In dgvMercadorias.Rows
            Dim total = CDec(linha.Cells(INDEX_COLUNA_DEVOLVER).Value) * CDec(linha.Cells(PrecoVenda.Index).Value)
            linha.Cells(Me.Total.Index).Value = total
            ValorTroca += total
        Next
        ' Goods taken are summed from the SubTotal fixed when each was confirmed, not from the
        ' grid.
        ValorVendido = listaVendidos.Values.Sum(Function(i) i.SubTotal)
        ' For example, returning 2 at 30.00 gives 60.00 and taking 1 at 100.00 gives 100.00, so
        ' the balance is -40.00 and the customer owes 40.00.
        ValorSaldo = ValorTroca - ValorVendido
        RaiseEvent onValorAlterado(ValorTroca, ValorVendido, ValorSaldo)
    End Sub

    Private Sub frmTroca_onValorAlterado(valorTroca As Decimal, valorVendido As Decimal, valorSaldo As Decimal) Handles Me.onValorAlterado
        lbPedidoValorTroca.Text = valorTroca.ToString("N2")
        lbVendido.Text = valorVendido.ToString("N2")
        lbSaldo.Text = valorSaldo.ToString("N2")
        ' Goods taken are sold with the returned value as payment, the difference paid; with nothing
        ' taken the value returned becomes credit or is paid back.
        btnPagarDiferenca.Enabled = listaVendidos.Count > 0 AndAlso valorTroca > 0 AndAlso valorSaldo <= 0
        ' Returning 60.00 with nothing taken gives a balance of 60.00, which enables both credit
        ' and refund.
        btnSalvaCredito.Enabled = listaVendidos.Count = 0 AndAlso valorSaldo > 0
        btnDevolverValor.Enabled = btnSalvaCredito.Enabled
    End Sub

    ''' <summary>
    ''' The return order of the exchange (its goods returned, the original sale, the new sale's key),
    ''' saved; the original sale's lines keep what was returned of them.
    ''' </summary>
    Private Function SalvarDevolucao(tipo As TipoTrocaEnum, chaveNovaVenda As String) As Pedido
        ' The credit value is 0 for a refund, the balance for credit and the whole returned value
        ' when the difference is paid. Only a refund records TrocaValorDevolvido. The seller is
        ' the original sale's seller when there is one.
        mPedidoDevolucao = New Pedido With {.Chave = Guid.NewGuid().ToString(), .ChaveTroca = chaveNovaVenda, .IDVendaOrigem = CInt(IDVendaOriginal), .TipoTroca = tipo,
            .TrocaValorCredito = If(tipo = TipoTrocaEnum.DevolverValor, 0D, If(tipo = TipoTrocaEnum.SalvarCredito, ValorSaldo, ValorTroca)),
            .TrocaValorDevolvido = If(tipo = TipoTrocaEnum.DevolverValor, ValorSaldo, 0D),
            .ClienteID = If(mClienteSelecionado?.ID, 0), .Cliente = mClienteSelecionado, .VendedorID = If(pedidoOrigemTroca?.VendedorID, idVendedor),
            .DataVenda = Date.Today, .HoraVenda = Date.Now, .LancamentoDataHora = dataRegistro, .LancamentoUsuario = Util.Sessao.VendedorLogado.Nome,
            .UsuarioCaixa = Util.Sessao.VendedorLogado.Nome, .UsuarioCaixaCod = CInt(Util.Sessao.VendedorLogado.ID), .LojaOrigem = Util.Sessao.EmpresaLogada?.Nome,
            .ValorTotal = ValorTroca, .ValorSubTotal = ValorTroca, .Observacao = "TROCA", .Itens = New List(Of PedidoItem)}
        ' The order is inserted first because each returned line needs its ID as PedidoID.
        mPedidoDevolucao.ID = controleVenda.Inserir(mPedidoDevolucao)
        For Each linha As DataGridViewRow In dgvMercadorias.Rows
            Dim devolver = CDec(linha.Cells(INDEX_COLUNA_DEVOLVER).Value)
            ' Rows with nothing to return are skipped, so the order holds only lines actually
            ' returned.
            If devolver <= 0 Then Continue For
            Dim original = listaTrocados(CStr(linha.Cells(ID.Index).Value))
            ' A clone is saved so the original line object keeps its own ID and quantities. Its ID
            ' is reset to 0 so the insert makes a new line, and QuantidadeDevolvida is set to this
            ' exchange's amount only.
            Dim devolvido = CType(original.Clone(), PedidoItem)
            devolvido.ID = 0
            devolvido.PedidoID = mPedidoDevolucao.ID
            devolvido.QuantidadeDevolvida = devolver
            devolvido.ID = controleItem.Inserir(devolvido)
            mPedidoDevolucao.Itens.Add(devolvido)
            ' Only lines saved with an earlier sale are updated. For example, 3 sold with 1
            ' returned before and 2 now gives 3, so the next exchange of that sale allows 0. Lines
            ' from AVULSO mode have ID 0 and are skipped.
            If original.ID > 0 Then
                original.QuantidadeDevolvida += devolver
                controleItem.Atualizar(original)
            End If
        Next
        Return mPedidoDevolucao
    End Function

    ''' <summary>F7: the value returned becomes the customer's credit, its voucher printed.</summary>
    Private Sub btnSalvaCredito_Click(sender As Object, e As EventArgs) Handles btnSalvaCredito.Click
        Try
            SalvarDevolucao(TipoTrocaEnum.SalvarCredito, String.Empty)
            ' The credit equals the balance, which here is the whole returned value because this
            ' button needs nothing taken. Without a customer, the credit uses code 1 and the name
            ' "CONSUMIDOR".
            Dim credito As New CreditoCliente With {.Valor = ValorSaldo, .CodigoCliente = If(mClienteSelecionado?.ID, 1), .NomeCliente = If(mClienteSelecionado?.RazaoSocial, "CONSUMIDOR"),
                .Pedido = CInt(IDVendaOriginal), .Datas = Date.Today, .Origem = "TROCA", .Lancamento_DataHora = Date.Now, .Lancamento_Usuario = Util.Sessao.VendedorLogado.Nome}
            credito.ID = DataManager.Util.ControleFactory(Of CreditoCliente).GetServer().Inserir(credito)
            ' A printing failure only warns, because the order and the credit are already saved
            ' and the form still closes with OK.
            Try
                Dim comprovante As New Impressao.ComprovanteTroca()
                comprovante.Imprimir(credito)
            Catch ex As Exception
                LogException.Main(ex, "", True)
                MessageBox.Show($"Crédito salvo, porém não foi possível imprimir o vale: {ex.Message}", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>F5: the value returned is paid back from the drawer and the return receipt printed.</summary>
    Private Sub btnDevolverValor_Click(sender As Object, e As EventArgs) Handles btnDevolverValor.Click
        Try
            Dim devolucao = SalvarDevolucao(TipoTrocaEnum.DevolverValor, String.Empty)
            ' The refund is recorded as a cash outflow of the balance under the logged user's
            ' shift.
            DataManager.Util.ControleFactory(Of CaixaLancamento).GetLocal().Inserir(New CaixaLancamento With {.Tipo = "4d", .Historico = "DEVOLUCAO DE TROCA", .Data = Date.Now, .ValorSaida = ValorSaldo,
                .Usuario = Util.Sessao.VendedorLogado.ID, .LojaOrigem = Util.Sessao.EmpresaLogada?.Nome, .Turno = Util.Sessao.VendedorLogado.Turno})
            Try
                If devolucao.Cliente Is Nothing Then devolucao.Cliente = New Cliente With {.NomeFantasia = "CONSUMIDOR"}
                Dim comprovante As New Global.PrintManager.PrintManager.Layouts.Troca.Devolucao(devolucao, Util.Sessao.EmpresaLogada)
                Fiscal.ECF.GetInstancia.ImprimirDocumentoPrintManager(comprovante.GetImpressao(), comprovante.GetCabecalho())
            Catch ex As Exception
                LogException.Main(ex, "", True)
                MessageBox.Show($"Devolução registrada, porém não foi possível imprimir o comprovante: {ex.Message}", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>F9: the goods taken are sold, the value returned paying for them and the customer the difference.</summary>
    Private Sub btnPagarDiferenca_Click(sender As Object, e As EventArgs) Handles btnPagarDiferenca.Click
        Try
            ' The new sale carries the goods taken as its items and their sum as its totals, with
            ' the returned value passed alongside in ValorTroca. For example, the sale is 100.00
            ' and the returned value is 60.00.
            pedidoNovo = New Pedido With {.Chave = Guid.NewGuid().ToString(), .Cliente = mClienteSelecionado, .ClienteID = If(mClienteSelecionado?.ID, 0),
                .VendedorID = If(pedidoOrigemTroca?.VendedorID, idVendedor), .DataVenda = Date.Today, .Mensagem = String.Empty,
                .ValorProd = ValorVendido, .ValorSubTotal = ValorVendido, .ValorTotal = ValorVendido, .ValorTroca = ValorTroca, .VendaTrocada = True,
                .Itens = listaVendidos.Values.ToList()}
            Using fechamento As New frmVendasCaixaFechamento(pedidoNovo)
                ' Cancelling the closing screen returns before anything is saved, so no return
                ' order exists without its new sale.
                If fechamento.ShowDialog(Me) <> DialogResult.OK Then Return
            End Using
            trocaBrivevoPagarDiferenca = pedidoNovo
            ' The return order is saved only after the sale has closed, and it is linked to the
            ' sale through the sale's Chave.
            SalvarDevolucao(TipoTrocaEnum.PagarDiferenca, pedidoNovo.Chave)
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class

