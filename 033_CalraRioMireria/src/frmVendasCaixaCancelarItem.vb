Imports Mireria.DataManager.Modelo

''' <summary>
''' Cancels a line of the counter sale (F11): the operator types its number, the line is
''' cancelled on the fiscal printer and shown struck through, and the cancellation is audited in
''' the name of the operator (or the supervisor who approved it).
''' </summary>
Public Class frmVendasCaixaCancelarItem
    Inherits Form

    Public WithEvents txtNumero As New TextBox With {.Location = New Point(12, 30), .Width = 80}
    Public ReadOnly lbDescricao As New Label With {.Location = New Point(100, 33), .Size = New Size(260, 20)}
    Public ReadOnly lbMensagem As New Label With {.Location = New Point(12, 62), .Size = New Size(350, 20), .ForeColor = Color.Red}
    Public WithEvents btnConfirmar As New Button With {.Text = "Confirmar", .Location = New Point(206, 90), .Width = 75, .Enabled = False}
    Public WithEvents btnCancelar As New Button With {.Text = "Cancelar", .DialogResult = DialogResult.Cancel, .Location = New Point(287, 90), .Width = 75}

    Private ReadOnly mVenda As frmVendasCaixa
    Private ReadOnly mNomeUsuario As String
    Private mItem As PedidoItem

    Public Sub New(venda As frmVendasCaixa, nomeUsuario As String)
        mVenda = venda
        mNomeUsuario = nomeUsuario
        Text = "Cancelar Item"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(374, 124)
        Controls.Add(New Label With {.Text = "Número do item", .Location = New Point(12, 12), .AutoSize = True})
        Controls.AddRange({txtNumero, lbDescricao, lbMensagem, btnConfirmar, btnCancelar})
        AcceptButton = btnConfirmar
        CancelButton = btnCancelar
    End Sub

    Private Sub txtNumero_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumero.KeyPress
        e.Handled = DigitacaoNumerica.Numeros(e, "")
    End Sub

    ''' <summary>Only a line of the sale that is not cancelled yet can be chosen.</summary>
    Private Sub txtNumero_TextChanged(sender As Object, e As EventArgs) Handles txtNumero.TextChanged
        Dim numero As Integer
        mItem = Nothing
        If Integer.TryParse(txtNumero.Text, numero) Then
            mItem = mVenda.Mercadorias.FirstOrDefault(Function(i) i.Indice = numero AndAlso Not i.Cancelado)
        End If
        lbDescricao.Text = If(mItem Is Nothing, String.Empty, mItem.DescricaoItem)
        btnConfirmar.Enabled = mItem IsNot Nothing
    End Sub

    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click
        If mItem Is Nothing Then Return
        Try
            Fiscal.ECF.GetInstancia().CancelarItem(mItem.Indice)
        Catch ex As Exception
            LogException.Main(ex)
            lbMensagem.Text = ex.Message
            Return
        End Try
        mItem.Cancelado = True
        Util.Auditoria.Lancar(String.Format("O item {0} ({1}) foi cancelado na venda pelo usuário {2}", mItem.Indice, mItem.DescricaoItem, mNomeUsuario), Util.Sessao.VendedorLogado.Nome)
        mVenda.ListarItens("Cancelamento")
        DialogResult = DialogResult.OK
    End Sub

End Class
