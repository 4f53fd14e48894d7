' Opens or closes the logged operator's cash register in the logged store. Load creates the local
' controllers, looks up the open register, picks the turn and, at closing, fills the grid with the
' visible forms of payment and computes the system totals. The touch keypad and the grid edits
' feed the typed amounts. Save either inserts a new register or closes the existing one, then
' stores the typed amounts and the sangria and informs the back office when online. The closing
' report is printed on a worker, and Finalizar closes the form from either the worker's completion
' or the loader's "Sim". The closing leaves mCaixa, mTotalizador and mListaDigitacao set, and the
' worker then reads them.
Imports System.ComponentModel
Imports Acesso.Biblioteca
Imports System.Drawing.Printing
Imports Alrarel.ApiLocal
Imports Newtonsoft.Json
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Validador
Imports Mireria.DataManager.Enumerador
Imports Mireria.DataManager.Utilitario
Imports Alrarel.SmsTotalTech.Lib
Imports Mireria.DataManager

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCaixaFuncoes
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Owned components are released only on an explicit Dispose call. On the finalizer
            ' path (disposing False) other managed objects may already be gone, so they are not
            ' touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The Finally block makes sure the base form is always disposed, even if disposing the
            ' component list throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lbTotalValor As Label
    Friend WithEvents lbAviso As Label
    Friend WithEvents dgDigitacao As DataGridView
    Friend WithEvents Label4 As Label
    Friend WithEvents lbSangria As Label
    Friend WithEvents txtSangria As TextBox
    Friend WithEvents MeuTeclado As Teclado_L2
    Friend WithEvents barraTitulo As Alrarel.BarraDeTitulo.BarraTitulo
    Friend WithEvents PanelIntervaloComanda As Panel
    Friend WithEvents txtIntervaloComandaFinal As TextBox
    Friend WithEvents txtIntervaloComandaInicial As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents btnTestarImpressoes As Button
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents pagamento As DataGridViewTextBoxColumn
    Friend WithEvents id As DataGridViewTextBoxColumn
    Friend WithEvents valor As DataGridViewTextBoxColumn

    ''' <summary>
    ''' This list stays Nothing until it is assigned, so reading it earlier throws a null reference.
    ''' </summary>
    Private mListaPedido As List(Of Pedido)
    ''' <summary>
    ''' This shift value starts at 0 and the Boolean flags below start False until code sets them.
    ''' </summary>
    Private mTurnoDefinido As Integer

    ''' <summary>
    ''' With WithEvents, any Handles clauses move to whatever worker is assigned here. Assigning a
    ''' new instance stops events from the old one.
    ''' </summary>
    Private WithEvents _bgWorker As BackgroundWorker
    ''' <summary>
    ''' Loader shown while the report prints; Finalizar disposes it, whichever path reaches it
    ''' first.
    ''' </summary>
    Private _frmLoad As frmCaixaFuncoesMessageBox
    ''' <summary>
    ''' Set once a closing has been stored; btnSalvar_Click returns at once when it is True, so a
    ''' second click cannot close or insert again.
    ''' </summary>
    Private caixaFechado As Boolean
    ''' <summary>
    ''' False means the next keypad digit replaces the current cell's amount instead of appending; a
    ''' change of current cell resets it.
    ''' </summary>
    Private txtEnterAcioned As Boolean

    Private mControladorCaixaRegistroDigitacaoRemoto As ControleCaixaRegistroDigitacao
    Private mControladorCaixaRegistroDigitacaoLocal As ControleCaixaRegistroDigitacao
    Private mControleMesaConfig As ControleMesaConfig
    Private mControleMesa As DataManager.Controle.ControleMesa
    Private mControleCaixaLancamento As ControleCaixaLancamento
    Private mControleSMSEnvio As ControleSMSEnvio
    Private mControleEmpresaContatos As ControleEmpresaContato
    Private mControlePedido As ControlePedido
    Private mControlePedidoItem As ControlePedidoItem
    Private mControlePedidoPagamento As ControlePedidoPagamento
    Private mControleGrupo As ControleGrupo
    Private mControleRestauranteGrupoFamilia As ControleRestauranteGrupoFamilia

    Private mTipoCaixa As CaixaFuncoesTipo
    Private mDriver As Driver.Driver(Of Object)
    ''' <summary>
    ''' The grid or the sangria box, whichever was entered or moved to last; Digitar uses it to pick
    ''' where keypad keys go.
    ''' </summary>
    Private lastSender As Object
    ''' <summary>
    ''' Start of the register's movements as text in dd/MM/yyyy HH:mm:ss, set on each
    ''' CarregarTotais.
    ''' </summary>
    Private vData As String

    Public Enum CaixaFuncoesTipo
        Abertura
        Fechamento
    End Enum

    ''' <summary>The system's totals of the register being closed (its operator's sales since it opened).</summary>
    Private mTotalizador As Global.DorvoTia.Lib.Models.Dtos.BriveVo.Pedido.PedidoTotalizadorDto
    ''' <summary>
    ''' The open register found at load, or Nothing; AbrirCaixa and FecharCaixa replace it with the
    ''' one they store.
    ''' </summary>
    Private mCaixa As CaixaRegistro
    ''' <summary>
    ''' The amounts stored at closing, with their database ids and register id, passed to the
    ''' report.
    ''' </summary>
    Private mListaDigitacao As List(Of CaixaRegistroDigitacao)

    ''' <summary>
    ''' Opens (Abertura) or closes (Fechamento) the logged operator's cash register; a turno above 0
    ''' fixes the turn, 0 lets the operator choose it.
    ''' </summary>
    Public Sub New(tipo As CaixaFuncoesTipo, turno As Integer)
        InitializeComponent()
        mTipoCaixa = tipo
        mTurnoDefinido = turno
    End Sub

    ''' <summary>
    ''' The local controllers must exist before CarregarTotais runs at the end of this handler,
    ''' since it queries orders, payments and cash entries through them.
    ''' </summary>
    Private Sub frmCaixaFuncoes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        mControladorCaixaRegistroDigitacaoLocal = New ControleCaixaRegistroDigitacao(DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionLocal)
        mControleCaixaLancamento = New ControleCaixaLancamento(DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionLocal)
        mControlePedido = New ControlePedido(DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionLocal)
        mControlePedidoPagamento = New ControlePedidoPagamento(DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionLocal)

        lbTipoCaixa.Text = If(mTipoCaixa = CaixaFuncoesTipo.Fechamento, "FECHAMENTO", "ABERTURA")
        lbEmpresa.Text = Util.Sessao.EmpresaLogada?.Nome
        lbUsuarioNome.Text = Util.Sessao.VendedorLogado?.Nome
        ' The amounts counted and the cash withdrawn are typed only at closing.
        PanelDigitacao.Visible = mTipoCaixa = CaixaFuncoesTipo.Fechamento
        lbSangria.Visible = PanelDigitacao.Visible
        txtSangria.Visible = PanelDigitacao.Visible
        lbTotalValor.Visible = PanelDigitacao.Visible

        ' The open register is looked up before the turn is chosen and before CarregarTotais,
        ' because both the turn fallback and GetInicioCaixa read mCaixa.
        mCaixa = GetCaixaAberto()
        ' Turn precedence: a fixed turn from the constructor, then the open register's turn, then
        ' the seller's turn, else the first item. Example: turno 2 shows "2" and locks the box.
        If mTurnoDefinido > 0 Then
            cbTurno.Text = CStr(mTurnoDefinido)
            cbTurno.Enabled = False
        ElseIf mCaixa IsNot Nothing AndAlso Not String.IsNullOrEmpty(mCaixa.Turno) Then
            cbTurno.Text = mCaixa.Turno
        ElseIf Not String.IsNullOrEmpty(Util.Sessao.VendedorLogado?.Turno) Then
            cbTurno.Text = Util.Sessao.VendedorLogado.Turno
        Else
            cbTurno.SelectedIndex = 0
        End If

        If mTipoCaixa = CaixaFuncoesTipo.Fechamento Then
            ' One row per form of payment shown at the PDV, in Ordem, holding its description, its
            ' ID and "0,00". The rows must exist before CarregarTotais so each form gets a total
            ' entry.
            For Each forma In MemoryCache.MemoryCacheManager(Of FormaPagamento).GetItem().Where(Function(f) f.PDV_Exibir).OrderBy(Function(f) f.Ordem)
                dgDigitacao.Rows.Add(forma.Descricao, forma.ID, "0,00")
            Next
            CarregarTotais()
        End If
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint
        Visao.UtilVisao.DesenharRetangulo(Panel1.ClientRectangle, e)
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cbTurno_Leave(sender As Object, e As EventArgs) Handles cbTurno.Leave
        ' Totals are reloaded whenever the turn box loses focus during a closing.
        If mTipoCaixa = CaixaFuncoesTipo.Fechamento Then CarregarTotais()
    End Sub

    Private Sub cbTurno_ValueMemberChanged(sender As Object, e As EventArgs) Handles cbTurno.ValueMemberChanged
        If mTipoCaixa = CaixaFuncoesTipo.Fechamento Then CarregarTotais()
    End Sub

    Private Sub dgDigitacao_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgDigitacao.CellEndEdit
        Dim valorDigitado As Decimal
        ' Text that does not parse as a decimal becomes 0, and the cell is rewritten with two
        ' decimals in the current culture, so "abc" shows as zero and GetDigitados always finds a
        ' number.
        Dim celula = dgDigitacao.Rows(e.RowIndex).Cells(e.ColumnIndex)
        If Not Decimal.TryParse(CStr(celula.Value), valorDigitado) Then valorDigitado = 0
        celula.Value = valorDigitado.ToString("N2")
        lbTotalValor.Text = $"Total: {GetDigitados().Sum(Function(d) d.ValorInformado):N2}"
    End Sub

    ''' <summary>The operator's register still open in the logged store (the last opened), Nothing when none is.</summary>
    Private Function GetCaixaAberto() As CaixaRegistro
        ' Requires a logged seller, since its ID is read without a null check.
        Dim parametros As New Dictionary(Of String, Object) From {{"@loja", Util.Sessao.EmpresaLogada?.Nome}, {"@operador", Util.Sessao.VendedorLogado.ID}}
        ' Ordered by opening time, newest first, so when several registers are still open the most
        ' recent one is used.
        Return DataManager.Util.ControleFactory(Of CaixaRegistro).GetLocal().BuscarAlternativo("LojaOrigem = @loja AND Operador = @operador AND Fechado = 0", parametros).
            OrderByDescending(Function(c) c.DataAbertura).FirstOrDefault()
    End Function

    ''' <summary>
    ''' Where the register's movements start: its opening; with no register opened, the end of the
    ''' operator's last closing of the day, else the start of the day.
    ''' </summary>
    Private Function GetInicioCaixa() As Date
        ' Example: no open register and a closing of this operator today at 14:00 gives 14:00;
        ' with no closing today it gives midnight of today.
        If mCaixa IsNot Nothing Then Return mCaixa.DataAbertura
        Dim parametros As New Dictionary(Of String, Object) From {{"@loja", Util.Sessao.EmpresaLogada?.Nome}, {"@operador", Util.Sessao.VendedorLogado.ID}, {"@hoje", Date.Today}}
        Dim fechado = DataManager.Util.ControleFactory(Of CaixaRegistro).GetLocal().BuscarAlternativo("LojaOrigem = @loja AND Operador = @operador AND Fechado = 1 AND DataFechamento >= @hoje", parametros).
            OrderByDescending(Function(c) c.DataFechamento).FirstOrDefault()
        Return If(fechado Is Nothing, Date.Today, fechado.DataFechamento)
    End Function

    ''' <summary>
    ''' The system's totals of the register: the operator's sales since it opened, per form of
    ''' payment (the cash less the change given), and the cash movements (sangria, suprimento).
    ''' </summary>
    Private Sub CarregarTotais()
        Dim inicio = GetInicioCaixa()
        vData = inicio.ToString("dd/MM/yyyy HH:mm:ss")
        Dim parametros As New Dictionary(Of String, Object) From {{"@operador", Util.Sessao.VendedorLogado.ID}, {"@loja", Util.Sessao.EmpresaLogada?.Nome}, {"@inicio", inicio}}
        ' Non-cancelled orders whose sale time is at or after the start, for this operator and
        ' store.
        mListaPedido = mControlePedido.BuscarAlternativo("UsuarioCaixaCod = @operador AND LojaOrigem = @loja AND HoraVenda >= @inicio AND Cancelado = 0", parametros)
        For Each pedido In mListaPedido
            ' Each order's payments are loaded with one query per order; the sales filter and the
            ' per-form sums below read them.
            pedido.Pagamentos = mControlePedidoPagamento.BuscarAlternativo("PedidoID = @pedido", New Dictionary(Of String, Object) From {{"@pedido", pedido.ID}})
        Next
        ' Orders without payments (the exchanges' return orders) are no sales.
        Dim vendas = mListaPedido.Where(Function(p) p.Pagamentos.Count > 0).ToList()
        ' The cash form is the one whose NFCe_tPag is "01"; its description is used to subtract
        ' change, with "ESPÉCIE" when no form carries that code.
        Dim dinheiro As String = If(MemoryCache.MemoryCacheManager(Of FormaPagamento).GetItem().FirstOrDefault(Function(f) f.NFCe_tPag = "01")?.Descricao, "ESPÉCIE")

        ' Totals are keyed by the payment description, so grid rows and payments match by
        ' description text only.
        Dim totais As New Dictionary(Of String, Global.DorvoTia.Lib.Models.Dtos.BriveVo.Pedido.VendasFormaPagamento)
        For Each pedido In vendas
            For Each pago In pedido.Pagamentos
                If Not totais.ContainsKey(pago.Descricao) Then totais(pago.Descricao) = New Global.DorvoTia.Lib.Models.Dtos.BriveVo.Pedido.VendasFormaPagamento With {.nome = pago.Descricao, .valor = "0"}
                ' Values are kept as strings and rebuilt with CDec on every payment. Example: 30
                ' and 20 in the same form give quantidade 2 and valor "50".
                totais(pago.Descricao).quantidade += 1
                totais(pago.Descricao).valor = CStr(CDec(totais(pago.Descricao).valor) + pago.ValorPago)
            Next
            ' Change is taken off only when a cash total already exists. Example: 50 paid in cash
            ' for an order of 42 gives Troco 8, leaving 42 in cash. Change on an order seen before
            ' any cash payment is not subtracted.
            If pedido.Troco > 0 AndAlso totais.ContainsKey(dinheiro) Then totais(dinheiro).valor = CStr(CDec(totais(dinheiro).valor) - pedido.Troco)
        Next
        ' Every form typed in the grid is compared, also one with no sale.
        For Each linha As DataGridViewRow In dgDigitacao.Rows
            ' Forms in the grid with no sales get a zero total, so the report lists them next to
            ' the typed amount.
            Dim nome = CStr(linha.Cells(pagamento.Index).Value)
            If Not totais.ContainsKey(nome) Then totais(nome) = New Global.DorvoTia.Lib.Models.Dtos.BriveVo.Pedido.VendasFormaPagamento With {.nome = nome, .valor = "0"}
        Next

        ' Cash entries of the operator and store since the start; their entry and exit sums become
        ' movimentacoes_caixa.
        Dim lancamentos = mControleCaixaLancamento.BuscarAlternativo("Usuario = @operador AND LojaOrigem = @loja AND Data >= @inicio", parametros)
        ' Orders with a Mesa above 0 count as RESTAURANTE, the rest as BALCÃO. The service fee is
        ' fixed at "0", and people are summed from QtdPessoas through CInt.
        mTotalizador = New Global.DorvoTia.Lib.Models.Dtos.BriveVo.Pedido.PedidoTotalizadorDto With {
            .vendas_forma_pagamento = totais.Values.ToList(),
            .vendas_origem = vendas.GroupBy(Function(p) If(p.Mesa > 0, "RESTAURANTE", "BALCÃO")).Select(Function(g) New Global.DorvoTia.Lib.Models.Dtos.BriveVo.Pedido.VendasOrigem With {.origem = g.Key, .quantidade = CStr(g.Count()), .total = CStr(g.Sum(Function(p) p.ValorTotal))}).ToList(),
            .vendas_faturamento_total = New Global.DorvoTia.Lib.Models.Dtos.BriveVo.Pedido.VendasFaturamentoTotal With {
                .total_valor_venda_liquido = CStr(vendas.Sum(Function(p) p.ValorTotal)), .total_valor_desconto = CStr(vendas.Sum(Function(p) p.DescontoValor)),
                .total_valor_taxa_servico = "0", .total_quantidade_vendas = vendas.Count, .total_quantidade_pessoas = vendas.Sum(Function(p) CInt(p.QtdPessoas))},
            .movimentacoes_caixa = New Global.DorvoTia.Lib.Models.Dtos.BriveVo.Pedido.MovimentacoesCaixa With {.entradas = CStr(lancamentos.Sum(Function(l) l.ValorEntrada)), .saidas = CStr(lancamentos.Sum(Function(l) l.ValorSaida))}}
    End Sub

    ''' <summary>The amounts typed per form of payment.</summary>
    Private Function GetDigitados() As List(Of CaixaRegistroDigitacao)
        ' One entry per grid row, in grid order. Registro is left unset here; FecharCaixa links
        ' each entry to the register.
        Dim lista As New List(Of CaixaRegistroDigitacao)
        For Each linha As DataGridViewRow In dgDigitacao.Rows
            Dim valorInformado As Decimal
            ' Unparsable cell text counts as 0, the same rule CellEndEdit applies.
            If Not Decimal.TryParse(CStr(linha.Cells(valor.Index).Value), valorInformado) Then valorInformado = 0
            lista.Add(New CaixaRegistroDigitacao With {.Pagamento = CStr(linha.Cells(pagamento.Index).Value), .ValorInformado = valorInformado,
                .Datas = Date.Now, .LojaOrigem = Util.Sessao.EmpresaLogada?.Nome})
        Next
        Return lista
    End Function

    Private Sub Digitacao_Enter(sender As Object, e As EventArgs) Handles dgDigitacao.Enter, txtSangria.Enter
        ' Remembers the target for the keypad.
        lastSender = sender
    End Sub

    Private Sub dgDigitacao_CurrentCellChanged(sender As Object, e As EventArgs) Handles dgDigitacao.CurrentCellChanged
        ' Moving to another cell makes the next keypad digit start a fresh amount.
        txtEnterAcioned = False
    End Sub

    ''' <summary>
    ''' The touch keypad types into the sangria box when it was used last, else into the current
    ''' form's amount (the first key replaces it); Nothing erases the last character.
    ''' </summary>
    Private Sub Digitar(tecla As String)
        Dim texto As String
        ' Trace: the current cell shows "0,00" and the flag is False, so texto starts empty. Key 5
        ' gives "5" and sets the flag, key 0 then gives "50", and "," gives "50,".
        If lastSender Is txtSangria Then
            texto = txtSangria.Text
        ElseIf dgDigitacao.CurrentRow IsNot Nothing Then
            texto = If(txtEnterAcioned, CStr(dgDigitacao.CurrentRow.Cells(valor.Index).Value), "")
            txtEnterAcioned = True
        Else
            Return
        End If
        ' Nothing removes the last character, and an empty text stays empty.
        texto = If(tecla Is Nothing, If(texto.Length > 0, texto.Substring(0, texto.Length - 1), ""), texto & tecla)
        If lastSender Is txtSangria Then
            txtSangria.Text = texto
        Else
            dgDigitacao.CurrentRow.Cells(valor.Index).Value = texto
            ' The total label is refreshed on every key so the operator sees the running sum.
            lbTotalValor.Text = $"Total: {GetDigitados().Sum(Function(d) d.ValorInformado):N2}"
        End If
    End Sub

    Private Sub MeuTeclado_NumericPressionado(key As KeyEventArgs) Handles MeuTeclado.NumericPressionado
        ' The digit is the key code's distance from Keys.D0, for example D7 gives "7"; this holds
        ' only for the D0–D9 codes.
        Digitar(CStr(key.KeyCode - Keys.D0))
    End Sub

    Private Sub MeuTeclado_DecimalPressionado() Handles MeuTeclado.DecimalPressionado
        Digitar(",")
    End Sub

    Private Sub MeuTeclado_BackSpacePressionado() Handles MeuTeclado.BackSpacePressionado
        Digitar(Nothing)
    End Sub

    Private Sub MeuTeclado_UpPressionado() Handles MeuTeclado.UpPressionado
        MoverLinha(-1)
    End Sub

    Private Sub MeuTeclado_DownPressionado() Handles MeuTeclado.DownPressionado
        MoverLinha(1)
    End Sub

    Private Sub MoverLinha(passo As Integer)
        If dgDigitacao.CurrentRow Is Nothing Then Return
        ' The row index is clamped to the grid, so Up on the first row or Down on the last stays
        ' in place.
        Dim linha = Math.Min(Math.Max(dgDigitacao.CurrentRow.Index + passo, 0), dgDigitacao.Rows.Count - 1)
        dgDigitacao.CurrentCell = dgDigitacao.Rows(linha).Cells(valor.Index)
        ' Keys go to the grid after a move, even if the sangria box was used before.
        lastSender = dgDigitacao
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        If caixaFechado Then Return
        If String.IsNullOrEmpty(cbTurno.Text) Then
            MessageBox.Show("Selecione o turno.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cbTurno.Focus()
            Return
        End If
        Dim sangria As Decimal
        ' Sangria is checked only when the box is visible, that is, at closing, and an empty box
        ' counts as 0. At opening sangria stays 0.
        If txtSangria.Visible AndAlso Not Decimal.TryParse(If(txtSangria.Text = "", "0", txtSangria.Text), sangria) Then
            MessageBox.Show("Valor de sangria inválido.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtSangria.Focus()
            Return
        End If
        Try
            ' Commits a cell still in edit, so CellEndEdit normalizes it before GetDigitados reads
            ' the grid.
            dgDigitacao.EndEdit()
            If mTipoCaixa = CaixaFuncoesTipo.Abertura Then
                ' The form closes only after the opening succeeds; any exception is logged and
                ' shown, and the form stays open.
                AbrirCaixa()
                Me.DialogResult = DialogResult.OK
                Me.Close()
            Else
                ' The closing does not close the form here; Finalizar does that once printing ends
                ' or the operator chooses "Sim".
                FecharCaixa(sangria)
            End If
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub AbrirCaixa()
        ' An operator cannot open a second register while one is still open.
        If mCaixa IsNot Nothing Then Throw New Exception($"O caixa do turno {mCaixa.Turno} já está aberto.")
        mCaixa = New CaixaRegistro With {.Datas = Date.Today, .DataAbertura = Date.Now, .Turno = cbTurno.Text, .Operador = Util.Sessao.VendedorLogado.ID,
            .LojaOrigem = Util.Sessao.EmpresaLogada?.Nome, .UsuarioAbertura = Util.Sessao.VendedorLogado.Nome}
        ' The back office gives the register its id there.
        If Informacoes.BriveVoOnLine Then mCaixa.IntegracaoId = CInt(CalraRio.ApiManager.Controller.ApiManagerController.FinanceiroCaixaAbrir(mCaixa))
        ' The local insert returns the register's id, which the typed amounts use at closing.
        mCaixa.ID = DataManager.Util.ControleFactory(Of CaixaRegistro).GetLocal().Inserir(mCaixa)
    End Sub

    ''' <summary>
    ''' Closes the register with the amounts counted (CaixaRegistroDigitacao), registers the cash
    ''' withdrawn, tells the back office and prints the closing report.
    ''' </summary>
    Private Sub FecharCaixa(sangria As Decimal)
        ' Totals are recomputed at save time, so sales made while the form was open are counted.
        ' This runs while mCaixa may still be Nothing, and a new register then gets the same
        ' start.
        CarregarTotais()
        Dim controleCaixa = DataManager.Util.ControleFactory(Of CaixaRegistro).GetLocal()
        If mCaixa Is Nothing Then
            ' A register nobody opened is opened now, at the start of its movements.
            mCaixa = New CaixaRegistro With {.Datas = Date.Today, .DataAbertura = GetInicioCaixa(), .Operador = Util.Sessao.VendedorLogado.ID,
                .LojaOrigem = Util.Sessao.EmpresaLogada?.Nome, .UsuarioAbertura = Util.Sessao.VendedorLogado.Nome, .Turno = cbTurno.Text}
            mCaixa.ID = controleCaixa.Inserir(mCaixa)
        End If
        ' The register is stored closed with the turn shown now, which may differ from the one it
        ' was opened with.
        mCaixa.Turno = cbTurno.Text
        mCaixa.Fechado = True
        mCaixa.DataFechamento = Date.Now
        mCaixa.UsuarioFechamento = Util.Sessao.VendedorLogado.Nome
        controleCaixa.Atualizar(mCaixa)

        mListaDigitacao = GetDigitados()
        For Each digitacao In mListaDigitacao
            ' Each typed amount is linked to the register and receives its own database id.
            digitacao.Registro = mCaixa.ID
            digitacao.ID = mControladorCaixaRegistroDigitacaoLocal.Inserir(digitacao)
        Next
        mCaixa.Digitacao = mListaDigitacao

        ' Sangria is stored as an exit entry. Since CarregarTotais ran before this insert, it is
        ' also added to the totals by hand. Example: saidas "100" with a sangria of 50 becomes
        ' "150".
        If sangria > 0 Then
            mControleCaixaLancamento.Inserir(New CaixaLancamento With {.Tipo = "4d", .Historico = "SANGRIA FECHAMENTO DE CAIXA", .Data = Date.Now, .ValorSaida = sangria,
                .Usuario = Util.Sessao.VendedorLogado.ID, .LojaOrigem = Util.Sessao.EmpresaLogada?.Nome, .Turno = mCaixa.Turno})
            mTotalizador.movimentacoes_caixa.saidas = CStr(CDec(mTotalizador.movimentacoes_caixa.saidas) + sangria)
        End If

        ' The back office is told only when the register received an integration id when it was
        ' opened online.
        If Informacoes.BriveVoOnLine AndAlso mCaixa.IntegracaoId > 0 Then CalraRio.ApiManager.Controller.ApiManagerController.FinanceiroCaixaFechar(mCaixa)
        caixaFechado = True
        ' Both buttons are disabled so the form cannot be saved again or cancelled while the
        ' report prints.
        btnSalvar.Enabled = False
        btnCancelar.Enabled = False
        Imprimir()
    End Sub

    ''' <summary>
    ''' Prints the closing report on a worker; a slow printer shows frmCaixaFuncoesMessageBox, whose
    ''' "Sim" ends the closing without waiting for the print.
    ''' </summary>
    Private Sub Imprimir()
        ' A new worker on every call; through WithEvents the DoWork and RunWorkerCompleted
        ' handlers move to it.
        _bgWorker = New BackgroundWorker
        _frmLoad = New frmCaixaFuncoesMessageBox()
        ' Choosing "Sim" closes the form without waiting for the worker.
        _frmLoad.SetEventoClickSim(Sub() Finalizar())
        _frmLoad.Show(Me)
        _frmLoad.lblStatus.Text = "Imprimindo relatório de caixa..."
        _bgWorker.RunWorkerAsync()
    End Sub

    Private Sub _bgWorker_DoWork(sender As Object, e As DoWorkEventArgs) Handles _bgWorker.DoWork
        ' Runs off the UI thread and reads the register, totals and amounts, which the closing
        ' does not change after this point.
        Dim relatorio As New CaixaFuncoesLayoutImpressoes(mCaixa, mTotalizador, mListaDigitacao)
        relatorio.Imprimir()
    End Sub

    Private Sub _bgWorker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles _bgWorker.RunWorkerCompleted
        ' A print failure is logged and reported, but the register stays closed.
        If e.Error IsNot Nothing Then
            LogException.Main(e.Error, "", True)
            MessageBox.Show($"Caixa fechado, porém não foi possível imprimir o relatório: {e.Error.Message}", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        ' Finalizar runs after both success and failure.
        Finalizar()
    End Sub

    Private Sub Finalizar()
        ' Finalizar can run twice, once from "Sim" and once on completion; the disposed and
        ' visibility checks make the second call do nothing.
        If _frmLoad IsNot Nothing AndAlso Not _frmLoad.IsDisposed Then _frmLoad.Dispose()
        If Me.IsDisposed OrElse Not Me.Visible Then Return
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class

