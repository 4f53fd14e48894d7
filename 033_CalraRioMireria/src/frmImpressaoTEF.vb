''' <summary>
''' Shown while the TEF receipts print: the manager's operator text for the transaction printing
''' (lblMensagem).
''' </summary>
Public Class frmImpressaoTEF
    Inherits Form

    Public lblMensagem As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter, .Font = New Font("Arial", 12, FontStyle.Bold)}

    Public Sub New()
        Text = "Impressão TEF"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        ControlBox = False
        TopMost = True
        ClientSize = New Size(420, 120)
        Controls.Add(lblMensagem)
    End Sub

End Class
