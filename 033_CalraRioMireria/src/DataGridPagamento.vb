Public Class DataGridPagamento
    Inherits System.Windows.Forms.DataGridView

    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        ' Extract the key code from the key value. 
        Dim key As Keys = (keyData And Keys.KeyCode)

        ' Handle the ENTER key as if it were a RIGHT ARROW key. 
        If key = Keys.Enter Then
            ' Modifiers are masked off for the test but passed on, so Shift+Enter acts as
            ' Shift+Right.
            Return Me.ProcessRightKey(keyData)
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function
End Class
