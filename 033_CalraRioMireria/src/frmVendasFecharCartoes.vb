Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.ModeloTEF
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria.Fiscal.TEF.Exceptions
Imports CalraRio.Mireria.TEF

''' <summary>
''' The card payment of the closing through the TEF discado manager (TEF.TEFDiscado): each Pagar asks
''' the manager to approve txtValor on the chosen network, up to MAXIMO_CARTOES cards, until the total
''' is covered (DialogResult OK). Transacoes holds the cards paid, TransacoesAprovadas the manager's approved
''' transactions in the same order; the caller confirms and prints them when the sale ends. ESC returns
''' with what was approved (Cancel); F2 gives up (Abort), undoing the approvals unless
''' NaoCancelarTransacao leaves that to the caller.
''' </summary>
Public Class frmVendasFecharCartoes

    Private Const MAXIMO_CARTOES As Integer = 4

    Public Transacoes As New List(Of Cartao)
    Public TransacoesAprovadas As New List(Of TransacaoTD)
    ''' <summary>Set once a request went to the manager.</summary>
    Public GerenciadorIniciado As Boolean
    Public NaoCancelarTransacao As Boolean

    Private mValorTotal As Decimal
    Private mNomeCartao As String

    Private Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(valor As Decimal, nomeCartao As String)
        Me.New()
        mValorTotal = valor
        mNomeCartao = nomeCartao
    End Sub

    Private ReadOnly Property ValorAprovado As Decimal
        Get
            Return TransacoesAprovadas.Sum(Function(t) t.Valor)
        End Get
    End Property

    Private Sub frmVendasFecharCartoes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cbCartao.Items.Clear()
        For Each mCartao In ControleFactory(Of Cartao).GetLocal.BuscarTodos
            If Not String.IsNullOrEmpty(mCartao.Bandeira) AndAlso Not cbCartao.Items.Contains(mCartao.Bandeira.ToUpper) Then cbCartao.Items.Add(mCartao.Bandeira.ToUpper)
        Next
        If Not String.IsNullOrEmpty(mNomeCartao) Then
            If Not cbCartao.Items.Contains(mNomeCartao.ToUpper) Then cbCartao.Items.Add(mNomeCartao.ToUpper)
            cbCartao.SelectedItem = mNomeCartao.ToUpper
        End If
        AtualizarValores()
    End Sub

    Private Sub AtualizarValores()
        txtValorTotal.Text = mValorTotal.ToString("N2")
        txtValorPago.Text = ValorAprovado.ToString("N2")
        txtValorFalta.Text = (mValorTotal - ValorAprovado).ToString("N2")
        txtValor.Text = txtValorFalta.Text
        lbAprovados.Text = $"{TransacoesAprovadas.Count}/{MAXIMO_CARTOES}"
    End Sub

    Private Sub Pagar()
        Dim valor As Decimal
        If String.IsNullOrEmpty(cbCartao.Text) Then
            MessageBox.Show(Me, "Selecione a rede do cartão.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            cbCartao.Focus()
            Exit Sub
        End If
        If Not Decimal.TryParse(txtValor.Text, valor) OrElse valor <= 0 OrElse valor > mValorTotal - ValorAprovado Then
            MessageBox.Show(Me, "Informe um valor maior que zero e até o valor restante.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtValor.Focus()
            Exit Sub
        End If
        If TransacoesAprovadas.Count >= MAXIMO_CARTOES Then
            MessageBox.Show(Me, $"Limite de {MAXIMO_CARTOES} cartões por venda.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Try
            GerenciadorIniciado = True
            Dim transacao = TEFDiscado.GetInstancia.AprovarVenda(cbCartao.Text, valor, TransacoesAprovadas.Count > 0)
            TransacoesAprovadas.Add(transacao)
            Transacoes.Add(New Cartao With {.Bandeira = cbCartao.Text, .Valor = transacao.Valor.ToString("N2"), .ValorPagoCartaoTD = transacao.Valor,
                                            .Parcelas = If(IsNumeric(transacao.QuantidadeParcelas), CInt(transacao.QuantidadeParcelas), 1)})
            AtualizarValores()
            If ValorAprovado >= mValorTotal Then Me.DialogResult = DialogResult.OK
        Catch ex As Exception When TypeOf ex Is TEFAbortarOperacaoException OrElse TypeOf ex Is TEFCancelarOperacaoException OrElse TypeOf ex Is TEFGerenciadorInativoException
            MessageBox.Show(Me, ex.Message, "TEF", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>F2: the approvals are undone at the manager (unless the caller keeps them) and the dialog aborts.</summary>
    Private Sub CancelarTransacoes()
        If Not NaoCancelarTransacao AndAlso TransacoesAprovadas.Count > 0 Then
            Try
                TEFDiscado.GetInstancia.NaoConfirmarTransacoes(TransacoesAprovadas)
                TransacoesAprovadas.Clear()
                Transacoes.Clear()
            Catch ex As Exception
                LogException.Main(ex, "", True)
                MessageBox.Show(Me, ex.Message, "TEF", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End Try
        End If
        Me.DialogResult = DialogResult.Abort
    End Sub

    Private Sub btnPagar_Click(sender As Object, e As EventArgs) Handles btnPagar.Click
        Pagar()
    End Sub

    Private Sub txtValor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValor.KeyPress
        e.Handled = DigitacaoNumerica.NumerosComPontuacao(e, txtValor.Text)
    End Sub

    Private Sub frmVendasFecharCartoes_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.DialogResult = DialogResult.Cancel
            Case Keys.F2
                CancelarTransacoes()
            Case Keys.Enter
                If Me.ActiveControl Is txtValor Then Pagar()
        End Select
    End Sub

End Class
