' Lets the user change a sale's service charge, either as an amount or as a percentage of the
' items that carry it, and recomputes the total and the balance still to pay. The constructor
' fills the display and keeps the starting figures. Each text box's Validating handler converts
' its entry into the other box, checks it against a cap, then calls AtualizarValores, which sets
' the public result fields the caller reads. Confirming closes with Yes and stores NovaTaxaValor
' in the shared Rotinas.FechamentoTaxaServicoValorReal. SupressEnter links ProcessDialogKey to the
' text boxes' KeyUp handlers.
Option Strict Off
Imports System.ComponentModel
Imports CalraRio.Mireria.Visao
Imports CalraRio.Mireria.Visao.Vendas

Public Class frmDescontoTaxaServico

    ''' <summary>
    ''' SupressEnter is raised when Enter reaches a button or a validation fails; the next Enter
    ''' KeyUp in either box is then swallowed once instead of moving focus.
    ''' </summary>
    Public PreventEscape, SupressEnter As Boolean
    ''' <summary>
    ''' Results for the caller, written only by AtualizarValores, so they stay zero until a
    ''' validation or Load runs it.
    ''' </summary>
    Public NovaTaxaPercentual, NovaTaxaValor, NovoSubTotal, NovoTotal As Decimal
    Private _valorTaxaInicial As Decimal
    Private _valorTaxaPercentualInicial As Decimal
    Private _valorTaxaAplicada As Decimal
    Private _valorTaxaPercentualAplicada As Decimal
    Private _descontoNaVenda As Decimal
    Private _descontoNaTaxa As Decimal
    Private _baseCalculoItensComTaxaInicial As Decimal
    Private _subTotalVenda As Decimal
    Private _totalVendaInicial As Decimal
    Private _valorPagoAdiantamento As Decimal

    Public Sub New(subTotal As Decimal,
                   valorTaxaAplicada As Decimal,
                   taxaPercentualAplicada As Decimal,
                   valorDescontoVenda As Decimal,
                   valorDescontoTaxa As Decimal,
                   valorTotalVenda As Decimal,
                   valorTotalProdutosComTaxa As Decimal,
                   valorTaxaPercentualInicial As Decimal,
                   valorAdiantamento As Decimal)
        InitializeComponent()
        Me.lblValorSubTotal.Text = subTotal.ToString("C2")
        Me.lblValorDescontoVenda.Text = valorDescontoVenda.ToString("C2")
        Me.txtValorTaxaServico.Text = valorTaxaAplicada.ToString("0.00")
        Me.txtTaxaPercentual.Text = taxaPercentualAplicada.ToString("0.00")
        Me.lblValorDescontoTaxa.Text = valorDescontoTaxa.ToString("C2")
        Me.lblValorTotal.Text = valorTotalVenda.ToString("C2")
        Me.lblValorItensComTaxa.Text = valorTotalProdutosComTaxa.ToString("C2")
        Me.lblValorPagoAdiantamentos.Text = valorAdiantamento.ToString("C2")
        Me.lblValorRestanteAPagar.Text = (valorTotalVenda - valorAdiantamento).ToString("C2")
        ' The reference charge for the cap is recomputed from the base and the starting
        ' percentage, rounded to two places via string formatting: base 200 at 10% gives 20.00.
        Me._valorTaxaInicial = CDec((valorTotalProdutosComTaxa * (valorTaxaPercentualInicial / 100)).ToString("0.00"))
        Me._valorTaxaAplicada = valorTaxaAplicada
        Me._valorTaxaPercentualInicial = valorTaxaPercentualInicial
        Me._valorTaxaPercentualAplicada = taxaPercentualAplicada
        Me._descontoNaVenda = valorDescontoVenda
        Me._descontoNaTaxa = valorDescontoTaxa
        Me._subTotalVenda = subTotal
        Me._totalVendaInicial = valorTotalVenda
        Me._baseCalculoItensComTaxaInicial = valorTotalProdutosComTaxa
        Me._valorPagoAdiantamento = valorAdiantamento
        ' The shared value is refreshed from the box only when it already holds a positive amount;
        ' otherwise it is left untouched.
        If (Rotinas.FechamentoTaxaServicoValorReal > 0) Then
            Rotinas.FechamentoTaxaServicoValorReal = CDec(Me.txtValorTaxaServico.Text)
        End If
    End Sub

    Protected Overrides Function ProcessDialogKey(keyData As System.Windows.Forms.Keys) As Boolean

        ' Enter on a button both clicks it and reaches a text box's KeyUp after focus moves, so
        ' the flag marks that Enter as already used.
        If keyData = Keys.Enter AndAlso (Me.ActiveControl Is btnCancelar Or Me.ActiveControl Is btnConfirmar) Then
            SupressEnter = True
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Private Sub FecharTaxaServico(result As DialogResult)
        If (Rotinas.FechamentoTaxaServicoValorReal > 0) Then
            Rotinas.FechamentoTaxaServicoValorReal = CDec(Me.txtValorTaxaServico.Text)
        End If
        DialogResult = result
    End Sub

    Private Sub AtualizarValores()
        Dim taxaPercentual = Convert.ToDecimal(Me.txtTaxaPercentual.Text)
        Dim taxaValor = Convert.ToDecimal(Me.txtValorTaxaServico.Text)
        ' Both discounts come off the subtotal plus the new charge: subtotal 200, charge 25,
        ' discounts 5 and 10 give 210; with an advance of 50, 160 remains to pay.
        Me.NovoTotal = _subTotalVenda + taxaValor - _descontoNaTaxa - _descontoNaVenda
        Me.NovaTaxaPercentual = taxaPercentual
        Me.NovaTaxaValor = taxaValor
        Me.NovoSubTotal = _subTotalVenda + taxaValor

        Me.lblValorTotal.Text = NovoTotal.ToString("C2")
        Me.lblValorRestanteAPagar.Text = (NovoTotal - _valorPagoAdiantamento).ToString("C2")
    End Sub

    Private Function ValidarValorDaTaxa(descontoReais As Decimal) As Boolean
        ' The cap is twice the reference charge: with a reference of 20.00, anything above 40.00
        ' is rejected.
        If descontoReais > (2 * _valorTaxaInicial) Then
            MessageBox.Show("O valor acrescentado não pode ser maior que a Taxa de Serviço calculada!", "Atenção", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' On rejection both boxes and the total label go back to the starting figures, but the
            ' public result fields keep their last values.
            Me.txtValorTaxaServico.Text = _valorTaxaInicial.ToString("N2")
            Me.txtTaxaPercentual.Text = _valorTaxaPercentualInicial.ToString("N2")
            Me.lblValorTotal.Text = _totalVendaInicial.ToString("C2")
            Return False
        End If
        Return True
    End Function

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.FecharTaxaServico(System.Windows.Forms.DialogResult.Abort)
    End Sub

    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click
        Me.FecharTaxaServico(System.Windows.Forms.DialogResult.Yes)
        ' Runs after FecharTaxaServico, so NovaTaxaValor is the value left in the shared field
        ' whatever the box held.
        Rotinas.FechamentoTaxaServicoValorReal = NovaTaxaValor
    End Sub

    Private Sub frmDescontoTaxaServico_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If (e.KeyCode = Keys.Escape) Then
            ' Escape closes without setting DialogResult, so the caller sees the form's default
            ' close result rather than Yes or Abort.
            PreventEscape = True
            Me.Close()
        End If
        If (e.KeyCode = Keys.F3) Then
            Me.FecharTaxaServico(System.Windows.Forms.DialogResult.Yes)
            Rotinas.FechamentoTaxaServicoValorReal = NovaTaxaValor
        End If
    End Sub

    Private Sub frmDescontoTaxaServico_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        UtilVisao.DesenharRetangulo(Me.ClientRectangle, e)
    End Sub

    Private Sub txtValorTaxaServico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValorTaxaServico.KeyPress
        e.Handled = DigitacaoNumerica.NumerosComPontuacao(e, Me.txtValorTaxaServico.Text)
    End Sub

    Private Sub txtTaxaPercentual_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTaxaPercentual.KeyPress
        e.Handled = DigitacaoNumerica.NumerosComPontuacao(e, Me.txtTaxaPercentual.Text)
    End Sub

    Private Sub txtValorTaxaServico_KeyUp(sender As Object, e As KeyEventArgs) Handles txtValorTaxaServico.KeyUp
        ' Uses non-short-circuit And; only the first Enter after the flag is raised is consumed,
        ' and later ones move focus to the next control.
        If e.KeyCode = Keys.Enter And SupressEnter Then
            SupressEnter = False
            e.Handled = True
        ElseIf e.KeyCode = Keys.Enter Then
            Me.txtTaxaPercentual.Focus()
        End If
    End Sub

    Private Sub txtTaxaPercentual_KeyUp(sender As Object, e As KeyEventArgs) Handles txtTaxaPercentual.KeyUp
        If e.KeyCode = Keys.Enter And SupressEnter Then
            SupressEnter = False
            e.Handled = True
        ElseIf e.KeyCode = Keys.Enter Then
            Me.btnConfirmar.Focus()
        End If
    End Sub

    Private Sub txtValorTaxaServico_Validating(sender As Object, e As CancelEventArgs) Handles txtValorTaxaServico.Validating
        e.Cancel = CalcularDescontoGetCancel()
    End Sub

    Private Function CalcularDescontoGetCancel() As Boolean
        ' A zero base would divide by zero when deriving the percentage, so the value box is
        ' accepted as typed and no totals are recalculated here.
        If (_baseCalculoItensComTaxaInicial = 0) Then
            Return False
        End If
        Dim valorTaxa As Decimal
        If Decimal.TryParse(Me.txtValorTaxaServico.Text, valorTaxa) Then
            If Not ValidarValorDaTaxa(valorTaxa) Then
                SupressEnter = True
                Return True
            End If
            ' Example: 30 typed against a base of 200 gives 15.00 in the percentage box.
            Dim taxaEmPorcentagem = (valorTaxa / _baseCalculoItensComTaxaInicial) * 100
            Me.txtTaxaPercentual.Text = taxaEmPorcentagem.ToString("N2")
            AtualizarValores()
        Else
            ' Unparsable text reverts to the charge the dialog opened with, not the reference
            ' charge.
            Me.txtValorTaxaServico.Text = _valorTaxaAplicada.ToString("N2")
        End If
        Return False
    End Function
    Private Sub txtTaxaPercentual_Validating(sender As Object, e As CancelEventArgs) Handles txtTaxaPercentual.Validating

        Dim taxaEmPorcentagem As Decimal
        If Decimal.TryParse(Me.txtTaxaPercentual.Text, taxaEmPorcentagem) Then
            ' The rounded string is converted back to Decimal implicitly under Option Strict Off:
            ' 12.5% of 200 gives 25.00.
            Dim valorTaxa As Decimal = (taxaEmPorcentagem / 100 * _baseCalculoItensComTaxaInicial).ToString("F2")
            If Not ValidarValorDaTaxa(valorTaxa) Then
                SupressEnter = True
                e.Cancel = True
                Exit Sub
            End If
            Me.txtValorTaxaServico.Text = valorTaxa.ToString("N2")
            AtualizarValores()
        Else
            Me.txtTaxaPercentual.Text = _valorTaxaPercentualAplicada.ToString("N2")
        End If
    End Sub

    Private Sub frmDescontoTaxaServico_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Run on load so the result fields hold the opening figures before any edit; when the base
        ' is zero that call returns early, so the totals are refreshed directly.
        CalcularDescontoGetCancel()
        If (_baseCalculoItensComTaxaInicial = 0) Then
            AtualizarValores()
        End If
    End Sub

End Class
