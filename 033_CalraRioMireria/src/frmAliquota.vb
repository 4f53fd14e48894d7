' Registers a rate through the ECF singleton's CadastrarAliquota, using the type chosen in cbTipo
' and the value typed in txtValor. The value is filtered while typing and rewritten with two
' decimals when the box loses focus.
Option Compare Text
Public Class frmAliquota
    Dim mECF As Fiscal.ECF = Fiscal.ECF.GetInstancia

    ''' <summary>
    ''' Empty text or a lone comma becomes 0, and anything else goes through CDbl with the current
    ''' culture, so "12,5" shows as "12,50" under comma decimals.
    ''' </summary>
    Private Sub FormatarValorNumerico(ByVal txtNomeControle As TextBox)
        Dim valor As Double = 0
        If txtNomeControle.Text = String.Empty Then
            valor = 0
        ElseIf txtNomeControle.Text = "," Then
            valor = 0
        Else
            valor = CDbl(txtNomeControle.Text)
        End If
        txtNomeControle.Text = String.Format("{0:F2}", valor)
    End Sub

    Private Sub txtValor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValor.KeyPress
        ' The key is dropped when NumerosComPontuacao returns True; Enter moves focus to Confirm,
        ' which fires Leave and formats first.
        e.Handled = DigitacaoNumerica.NumerosComPontuacao(e, txtValor.Text)
        If e.KeyChar = Chr(13) Then
            btnConfirmar.Focus()
        End If
    End Sub
    Private Sub txtValor_Leave(sender As Object, e As EventArgs) Handles txtValor.Leave
        FormatarValorNumerico(txtValor)
    End Sub

#Region "Botoes"
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Dispose()
    End Sub
    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click
        Try
            ' If Decimal.Parse fails, the Catch logs the error and shows its message instead of
            ' the success notice.
            mECF.CadastrarAliquota(cbTipo.Text, Decimal.Parse(txtValor.Text))
            Dim msg As String = "Concluído."
            MessageBox.Show(msg, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message(), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region

    Private Sub frmAliquota_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cbTipo.SelectedIndex = 0
    End Sub
End Class
