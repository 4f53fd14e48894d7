''' <summary>
''' Dialog with two optional title labels; when shown modally, its back and advance buttons close
''' it, and the caller reads DialogResult as Abort or OK to choose its next step.
''' </summary>
Public Class frmClienteCGCValidate
    Public Sub New(tituloUm As String, tituloDois As String)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        If (tituloUm.Length > 0) Then
            ' An empty title leaves the designer's label text in place.
            lblTituloUm.Text = tituloUm
        End If
        If (tituloDois.Length > 0) Then
            lblTituloDois.Text = tituloDois
        End If
    End Sub

    Private Sub btnVoltar_Click(sender As Object, e As EventArgs) Handles btnVoltar.Click
        ' Back returns Abort, not Cancel, so callers must test for Abort.
        Me.DialogResult = Windows.Forms.DialogResult.Abort
    End Sub

    Private Sub btnAvancar_Click(sender As Object, e As EventArgs) Handles btnAvancar.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
