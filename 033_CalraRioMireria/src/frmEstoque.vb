' Dialog that turns the category combo's text into a backtick-quoted price column name, exposed
' through Tabela, and a Preco value, exposed as text through NomeTabela. Choosing ESTOQUE TOTAL
' disables and clears the filter box. Option Compare Text makes every string comparison here,
' including the Select Case, case-insensitive.
Option Compare Text

Imports Mireria.Configuracao.Modelos.Tipos
Public Class frmEstoque
    ''' <summary>
    ''' Quoted with backticks so that a name with spaces, such as the default column, stays a single
    ''' identifier.
    ''' </summary>
    Private mTabela As String
    Private mNomeTabela As Preco

    Public Sub New()
        InitializeComponent()
    End Sub

    Public ReadOnly Property Tabela() As String
        Get
            Return mTabela
        End Get
    End Property

    Public ReadOnly Property NomeTabela() As String
        Get
            Return mNomeTabela.ToString
        End Get
    End Property

    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click
        ' An empty selection leaves the dialog open, with Tabela still Nothing.
        If cbCategoria.Text = String.Empty Then Return
        Try
            ' Any text not listed, including the ESTOQUE PARCIAL set on load, falls back to the
            ' default price column.
            Select Case cbCategoria.Text
                Case "PADRAO"
                    mTabela = "`Preço de venda`"
                    mNomeTabela = Preco.Padrao
                Case "A"
                    mTabela = "`VendaA`"
                    mNomeTabela = Preco.A
                Case "B"
                    mTabela = "`VendaB`"
                    mNomeTabela = Preco.B
                Case "C"
                    mTabela = "`VendaC`"
                    mNomeTabela = Preco.C
                Case Else
                    mTabela = "`Preço de venda`"
                    mNomeTabela = Preco.Padrao
            End Select
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub cbRede_Enter(sender As Object, e As EventArgs) Handles cbCategoria.Enter
        ' Opens the list as soon as the combo gets focus, so a choice can be made at once.
        cbCategoria.DroppedDown = True
    End Sub

    Private Sub cbCategoria_SelectedValueChanged(sender As Object, e As EventArgs) Handles cbCategoria.SelectedValueChanged
        If cbCategoria.Text = "ESTOQUE TOTAL" Then
            txtFiltro.Enabled = False
            txtFiltro.Text = String.Empty
        Else
            txtFiltro.Enabled = True
        End If
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        MyBase.Dispose()
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmEstoque_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cbCategoria.Text = "ESTOQUE PARCIAL"
    End Sub
End Class
