''' <summary>
''' The login: the user's name and password are checked by Sessao.Autenticar; the start
''' (Program.Main) and frmPrincipal's "Trocar usuário" open it.
''' </summary>
Public Class frmLogin

    Private Sub btnEntrar_Click(sender As Object, e As EventArgs) Handles btnEntrar.Click
        Try
            If Util.Sessao.Autenticar(txtUsuario.Text.Trim, txtSenha.Text) Then
                Me.DialogResult = DialogResult.OK
                Me.Close()
                Exit Sub
            End If
            lblMensagem.Text = My.Settings.MSG_UsuarioIncorreto
        Catch ex As Exception
            ' The users' table could not be read (database down or misconfigured).
            LogException.Main(ex, "", False)
            lblMensagem.Text = "Não foi possível conectar ao banco de dados"
        End Try
        txtSenha.Clear()
        txtSenha.Focus()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
