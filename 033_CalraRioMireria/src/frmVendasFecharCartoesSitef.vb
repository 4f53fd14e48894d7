' Handles btnFechar's Click event with an empty body, so clicking it runs no code here.
Partial Friend Class frmVendasFecharCartoesSitef
    Private Sub btnFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFechar.Click

    End Sub

End Class
