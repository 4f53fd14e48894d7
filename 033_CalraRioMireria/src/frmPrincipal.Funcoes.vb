''' <summary>
''' F11 FUNÇÕES: the cashier functions menu (frmMenuFiscal2).
''' </summary>
Partial Public Class frmPrincipal

    Private Sub btnFuncoes_Click(sender As Object, e As EventArgs) Handles btnFuncoes.Click
        Using menu As New frmMenuFiscal2
            menu.ShowDialog(Me)
        End Using
    End Sub

End Class
