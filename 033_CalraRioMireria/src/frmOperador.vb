''' <summary>
''' Shows the operator a message (the TEF host's operator text, or an error) until it is confirmed with
''' OK, Enter or Escape.
''' </summary>
Public Class frmOperador
    Inherits Form

    Public lblTexto As New Label With {.Location = New Point(12, 12), .Size = New Size(396, 96), .TextAlign = ContentAlignment.MiddleCenter, .Font = New Font("Arial", 12, FontStyle.Bold)}
    Public WithEvents btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(172, 116), .Width = 75}

    Public Sub New(texto As String)
        Text = "Mensagem ao Operador"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False
        MinimizeBox = False
        TopMost = True
        ClientSize = New Size(420, 150)
        lblTexto.Text = texto
        Controls.AddRange({lblTexto, btnOK})
        AcceptButton = btnOK
        CancelButton = btnOK
    End Sub

End Class
