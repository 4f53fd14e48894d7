' Asks the user for a search text. The caller sets DadosNaoEncontrados and TextoPesquisado before
' showing the form, and Load copies them into the label and text box. Enter closes with
' DialogResult OK and the typed text in Tag, while Escape closes with Cancel.
Namespace Visao.Pesquisa
Public Class frmPesquisaSimplesCaixaDeTexto

    Public Property DadosNaoEncontrados As Boolean

    Public Property TextoPesquisado As String

    Public Sub New()
        InitializeComponent()
        ' Runs before the caller can set the property, so this always hides the label; Load
        ' applies the real value.
        lblDadosNaoEncontrados.Visible = Me.DadosNaoEncontrados

    End Sub

    Private Sub lblFechar_Click(sender As Object, e As EventArgs) Handles lblFechar.Click
        Me.Close()
    End Sub

    Private Sub lblDigiteAqui_Click(sender As Object, e As EventArgs) Handles lblDigiteAqui.Click
        txtPesquisa.Focus()
        lblDigiteAqui.Visible = False
    End Sub

    Private Sub frmPesquisaSimplesCaixaDeTexto_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        txtPesquisa.Focus()
    End Sub

    Private Sub txtPesquisa_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtPesquisa.KeyUp
        txtPesquisa.Text = CType(sender, TextBox).Text
        ' Keeps the caret after the last character.
        txtPesquisa.SelectionStart = txtPesquisa.Text.Count
        lblDigiteAqui.Visible = False
        ' Shows the placeholder again only once the box is empty.
        If txtPesquisa.Text.Count = 0 Then
            lblDigiteAqui.Visible = True
        End If
        If e.KeyCode = Keys.Enter Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            ' Callers read the search text from Tag after an OK result.
            Me.Tag = txtPesquisa.Text
            Me.Close()
        End If
        If e.KeyCode = Keys.Escape Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    Private Sub frmPesquisaSimplesCaixaDeTexto_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblDadosNaoEncontrados.Visible = Me.DadosNaoEncontrados
        txtPesquisa.Text = Me.TextoPesquisado
        If Me.TextoPesquisado.Count > 0 Then
            lblDigiteAqui.Visible = False
            txtPesquisa.SelectionStart = Me.TextoPesquisado.Count
        End If
    End Sub
End Class
End Namespace
