Imports Mireria.Configuracao
Imports CalraRio.Mireria.Fiscal

''' <summary>
''' Releases a comanda at the electronic turnstile (Util.CatracaEletronica), after the caller has
''' chosen the seller who allows it (ECF.NomeUsuarioCancelamento, kept in the audit entry). The
''' comanda is named at the turnstile as the bar blocks it: the prefix and the number padded to the
''' configured digits.
''' </summary>
Public Class frmCatracaEletronicaLiberar
    Inherits Form

    Public WithEvents txtComanda As New TextBox With {.Location = New Point(12, 30), .Width = 290}
    Public WithEvents btnLiberar As New Button With {.Text = "Liberar", .Location = New Point(146, 65), .Width = 75}
    Public WithEvents btnCancelar As New Button With {.Text = "Cancelar", .DialogResult = DialogResult.Cancel, .Location = New Point(227, 65), .Width = 75}

    Public Sub New()
        Text = "Liberar Catraca"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(314, 100)
        Controls.Add(New Label With {.Text = "Comanda", .Location = New Point(12, 12), .AutoSize = True})
        Controls.AddRange({txtComanda, btnLiberar, btnCancelar})
        AcceptButton = btnLiberar
        CancelButton = btnCancelar
    End Sub

    Private Sub txtComanda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtComanda.KeyPress
        e.Handled = DigitacaoNumerica.Numeros(e)
    End Sub

    Private Sub btnLiberar_Click(sender As Object, e As EventArgs) Handles btnLiberar.Click
        Dim numero As Integer
        If Not Integer.TryParse(txtComanda.Text.Trim, numero) OrElse numero <= 0 Then
            MessageBox.Show(Me, "Digite o número da comanda", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtComanda.Focus()
            Exit Sub
        End If
        Dim comanda As String = $"{MireriaConfig.Modulos_CatracaEletronicaPrefixo}{numero.ToString.PadLeft(MireriaConfig.Modulos_CatracaComandaQuantidadeDigitos, "0"c)}"
        Try
            Util.CatracaEletronica.GetInstancia().Liberar(comanda)
            Util.Auditoria.Lancar($"Liberou a comanda {numero} na catraca", ECF.NomeUsuarioCancelamento)
            DialogResult = DialogResult.OK
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(Me, ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
