Namespace Visao.Principal

    ''' <summary>
    ''' A message box of the program's own: the question with Sim/Não (or OK for other icons). The
    ''' Enter that answers it would reach the caller's KeyUp as well, so SupressEnter tells the
    ''' caller to ignore that one Enter.
    ''' </summary>
    Public Class frmMessageBox
        Inherits Form

        Public ReadOnly lblMensagem As New Label With {.AutoSize = False, .Location = New Point(64, 16), .Size = New Size(320, 60), .TextAlign = ContentAlignment.MiddleLeft}
        Public WithEvents btnSim As New Button With {.Text = "Sim", .DialogResult = DialogResult.Yes, .Location = New Point(218, 88), .Width = 80}
        Public WithEvents btnNao As New Button With {.Text = "Não", .DialogResult = DialogResult.No, .Location = New Point(304, 88), .Width = 80}

        ''' <summary>True when the box was answered with Enter.</summary>
        Public Property SupressEnter As Boolean

        Public Sub New(mensagem As String, titulo As String, icone As MessageBoxIcon)
            Text = titulo
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterScreen
            MaximizeBox = False
            MinimizeBox = False
            KeyPreview = True
            ClientSize = New Size(396, 124)
            lblMensagem.Text = mensagem
            Dim imagem As Icon = SystemIcons.Information
            Select Case icone
                Case MessageBoxIcon.Question : imagem = SystemIcons.Question
                Case MessageBoxIcon.Warning : imagem = SystemIcons.Warning
                Case MessageBoxIcon.Error : imagem = SystemIcons.Error
            End Select
            Controls.Add(New PictureBox With {.Image = imagem.ToBitmap, .Location = New Point(16, 28), .Size = New Size(32, 32)})
            Controls.AddRange({lblMensagem, btnSim, btnNao})
            If icone = MessageBoxIcon.Question Then
                AcceptButton = btnSim
                CancelButton = btnNao
            Else
                btnNao.Visible = False
                btnSim.Text = "OK"
                btnSim.DialogResult = DialogResult.OK
                btnSim.Location = btnNao.Location
                AcceptButton = btnSim
                CancelButton = btnSim
            End If
        End Sub

        Private Sub frmMessageBox_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
            If e.KeyCode = Keys.Enter Then SupressEnter = True
        End Sub

    End Class

End Namespace
