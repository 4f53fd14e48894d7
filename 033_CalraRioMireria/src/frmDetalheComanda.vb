Imports Mireria.DataManager.Modelo

''' <summary>
''' F8 of the closing when tabs are sold (Vendas_PesquisarPorComanda): the operator types the numbers
''' of other open tabs (rows of the tables' table) to pay with this one. dgItens keeps one row per tab (its number in the first
''' cell, then its client and total); F3 confirms (OK), ESC gives up.
''' </summary>
Public Class frmDetalheComanda

    Private mMesas As List(Of Mesa)
    Private mComandaAtual As Integer

    Private Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(mesas As List(Of Mesa), comandaAtual As Integer)
        Me.New()
        mMesas = If(mesas, New List(Of Mesa))
        mComandaAtual = comandaAtual
    End Sub

    ''' <summary>Adds the typed tab; answers the reason when it can't be added, or Nothing.</summary>
    Friend Function AdicionarComanda(numero As String) As String
        Dim id As Integer
        If Not Integer.TryParse(numero, id) OrElse id <= 0 Then Return "Informe o número da comanda."
        If id = mComandaAtual Then Return $"A comanda {id} já está nesta venda."
        If dgItens.Rows.Cast(Of DataGridViewRow).Any(Function(r) CStr(r.Cells(0).Value) = id.ToString) Then Return $"A comanda {id} já foi adicionada."
        Dim mesa = mMesas.FirstOrDefault(Function(m) m.ID = id)
        If mesa Is Nothing OrElse mesa.MesaFechada Then Return $"A comanda {id} não está aberta."

        dgItens.Rows.Add(id.ToString, mesa.NomeCliente, mesa.ValorTotal)
        lbTotal.Text = "Total: " & dgItens.Rows.Cast(Of DataGridViewRow).Sum(Function(r) CDec(r.Cells(2).Value)).ToString("N2")
        Return Nothing
    End Function

    Private Sub txtComanda_KeyDown(sender As Object, e As KeyEventArgs) Handles txtComanda.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        e.SuppressKeyPress = True
        Dim erro = AdicionarComanda(txtComanda.Text)
        If erro IsNot Nothing Then MessageBox.Show(Me, erro, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        txtComanda.Clear()
        txtComanda.Focus()
    End Sub

    Private Sub txtComanda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtComanda.KeyPress
        e.Handled = DigitacaoNumerica.Numeros(e)
    End Sub

    Private Sub dgItens_KeyDown(sender As Object, e As KeyEventArgs) Handles dgItens.KeyDown
        If e.KeyCode = Keys.Delete AndAlso dgItens.CurrentRow IsNot Nothing Then dgItens.Rows.Remove(dgItens.CurrentRow)
    End Sub

    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub frmDetalheComanda_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F3 Then btnConfirmar.PerformClick()
    End Sub

End Class
