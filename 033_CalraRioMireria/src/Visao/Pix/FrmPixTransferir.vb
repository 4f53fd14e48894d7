' Collects a Pix transfer amount, a cashout account and free-text information in a modal dialog.
' Accounts are loaded into cbConta when the form loads. Continue, or the F1 key, validates the
' input and opens the confirmation dialog. This form ends with OK only when that confirmation
' returns OK.
Imports AlrarelPay.Api.Model
Imports CalraRio.Mireria.Utils
Imports CalraRio.Mireria.Utils.Pix

Namespace Visao.Pix
Public Class FrmPixTransferir
    ''' <summary>
    ''' Shows the form modally and disposes it before returning its result, so callers never reuse
    ''' the instance.
    ''' </summary>
    Public Shared Function StartDialog() As DialogResult
        Dim frm = New FrmPixTransferir()
        Dim result = frm.ShowDialog()
        frm.Dispose()

        Return result
    End Function

    ''' <summary>
    ''' An empty account list leaves SelectedItem as Nothing, which AbrirFormTransferenciaConfirmar
    ''' reports as no registered cashout account.
    ''' </summary>
    Private Overloads Sub PopularContas()
        Dim contas As List(Of PixCashoutBank) = PixUtils.GetInstancia().GetContas()

        cbConta.DataSource = contas
    End Sub

    ''' <summary>
    ''' Checks run in order: blank, non-numeric, not positive, then no account; the first failure
    ''' warns and stops. For example, "0" passes IsNumeric but is rejected by the valor &lt;= 0
    ''' check.
    ''' </summary>
    Private Sub AbrirFormTransferenciaConfirmar()
        If String.IsNullOrEmpty(txtValor.Text) Then
            MsgUtils.MsgAviso("O campo valor é obrigatório")
            Return
        End If

        If Not IsNumeric(txtValor.Text) Then
            MsgUtils.MsgAviso("O campo valor deve ser um número")
            Return
        End If

        Dim valor As Double = Double.Parse(txtValor.Text)

        If valor <= 0 Then
            MsgUtils.MsgAviso("Insira o valor para transação")
            Return
        End If

        Dim conta = cbConta.SelectedItem
        If conta Is Nothing Then
            MsgUtils.MsgAviso("Não há nenhuma conta de Cashout cadastrada, entre em contato com o suporte!")
            Return
        End If

        ' Any result other than OK leaves this form open, so the user can edit the values and try
        ' again.
        Dim dialogResult = FrmPixTransfeirConfirmar.StartDialog(valor, conta, txtInformacao.Text)
        If dialogResult = System.Windows.Forms.DialogResult.OK Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Loading errors are shown to the user, and the form still opens with an empty account list.
    ''' </summary>
    Private Sub FrmPixTransferir_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            PopularContas()
        Catch ex As Exception
            MsgUtils.MsgErro(ex)
        End Try
    End Sub

    Private Sub btnContinuar_Click(sender As Object, e As EventArgs) Handles btnContinuar.Click
        Try
            AbrirFormTransferenciaConfirmar()
        Catch ex As Exception
            MsgUtils.MsgErro(ex)
        End Try
    End Sub

    Private Sub FrmPixTransferir_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closes caused only by a DialogResult, such as the Cancel set on btnVoltar, report
        ' CloseReason.None; cancelling them keeps the dialog open so that only explicit Close
        ' calls end it.
        If e.CloseReason = CloseReason.None Then e.Cancel = True
    End Sub

    Private Sub btnVoltar_Click(sender As Object, e As EventArgs) Handles btnVoltar.Click
        Me.Close()
    End Sub

    Private Sub FrmPixTransferir_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F1 Then
            ' Passing Nothing for the event args is harmless because the Click handler never reads
            ' them.
            btnContinuar_Click(sender, Nothing)
        End If
    End Sub
End Class
End Namespace
