Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

''' <summary>
''' The standard notes of the product's group, to tick, plus free text; Observacao is the item's
''' note they make (joined by ", "), starting from the note the item already had.
''' </summary>
Public Class frmBarObservacaoPadrao
    Inherits System.Windows.Forms.Form

    Friend WithEvents lstObservacoes As New CheckedListBox With {.Left = 12, .Top = 12, .Width = 360, .Height = 200, .CheckOnClick = True}
    Friend WithEvents txtObservacao As New TextBox With {.Left = 12, .Top = 222, .Width = 360}
    Friend WithEvents btnConfirmar As New Button With {.Text = "Confirmar", .Left = 192, .Top = 256, .Width = 85}
    Friend WithEvents btnCancelar As New Button With {.Text = "Cancelar", .Left = 287, .Top = 256, .Width = 85, .DialogResult = DialogResult.Cancel}

    Private ReadOnly mMercadoria As Mercadoria

    Public Property Observacao As String

    Public Sub New(mercadoria As Mercadoria, observacao As String)
        mMercadoria = mercadoria
        Me.Observacao = observacao
        Text = "Observações - " & mercadoria.Descricao
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(384, 291)
        Controls.AddRange({lstObservacoes, txtObservacao, btnConfirmar, btnCancelar})
        AcceptButton = btnConfirmar
        CancelButton = btnCancelar
    End Sub

    Private Sub frmBarObservacaoPadrao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim padroes = New DataManager.Controle.ControleRestauranteObservacao(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Retaguarda)).
            BuscarTodos().Where(Function(o) o.Grupo = mMercadoria.Grupo).Select(Function(o) o.Observacao).Distinct.ToList
        Dim atuais = If(Observacao, String.Empty).Split({", "}, StringSplitOptions.RemoveEmptyEntries).ToList
        For Each padrao In padroes
            lstObservacoes.Items.Add(padrao, atuais.Remove(padrao))
        Next
        txtObservacao.Text = String.Join(", ", atuais)
    End Sub

    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click
        Dim partes = lstObservacoes.CheckedItems.Cast(Of String).ToList
        If txtObservacao.Text.Trim <> String.Empty Then partes.Add(txtObservacao.Text.Trim)
        Observacao = String.Join(", ", partes)
        DialogResult = DialogResult.OK
    End Sub

End Class
