''' <summary>
''' Lets the user pick one of two options from the keyboard: key values 97 or 49 set opcao to 1 and
''' 98 or 50 set it to 2, and each closes the dialog with OK, while Escape cancels. The caller reads
''' the choice through getOpcao after the dialog closes, and opcao stays 0 if no option key was
''' pressed.
''' </summary>
Public Class frmBarImpressaoConferencia


    Private opcao As Integer

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Function getOpcao() As Integer
        Return opcao
    End Function
    Private Sub frmBarImpressaoConferencia_KeyDown(sender As Object, e As KeyEventArgs) _
    Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            DialogResult = DialogResult.Cancel
        End If

        If (e.KeyValue = 97 Or e.KeyValue = 49) Then
            opcao = 1
            DialogResult = DialogResult.OK
        Else
            If (e.KeyValue = 98 Or e.KeyValue = 50) Then
                opcao = 2
                DialogResult = DialogResult.OK
            Else
            End If
        End If

    End Sub

    Private Sub btnCancelar_Click(sender As System.Object, e As System.EventArgs)
        DialogResult = DialogResult.Cancel
    End Sub
End Class
