Imports Mireria.Configuracao.Modelos.Tipos
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

Namespace Visao.Pesquisa.Simples

    ''' <summary>
    ''' The sale's product search by name: what the operator typed where a code was expected is
    ''' looked for in the products' description (and reference); the row chosen (Enter or double
    ''' click) answers OK with Mercadoria. Products not for sale or deactivated are left out.
    ''' </summary>
    Public Class frmPesquisa
        Inherits Form

        Public WithEvents txtPesquisa As New TextBox With {.Location = New Point(12, 12), .Width = 560}
        Public WithEvents dgvMercadorias As New DataGridView With {.Location = New Point(12, 42), .Size = New Size(560, 300), .ReadOnly = True, .AllowUserToAddRows = False,
            .AllowUserToDeleteRows = False, .RowHeadersVisible = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False, .AutoGenerateColumns = False}

        Private ReadOnly mOrigem As String
        Private ReadOnly mPerfilPreco As Preco
        Private mLista As New List(Of Mercadoria)

        ''' <summary>The product chosen (after OK).</summary>
        Public Property Mercadoria As Mercadoria

        Public Sub New(criterio As String, origem As String, perfilPreco As Preco)
            mOrigem = origem
            mPerfilPreco = perfilPreco
            Text = "Pesquisa de Mercadorias"
            StartPosition = FormStartPosition.CenterParent
            MaximizeBox = False
            MinimizeBox = False
            KeyPreview = True
            ClientSize = New Size(584, 354)
            dgvMercadorias.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "ID", .HeaderText = "Código", .Width = 70})
            dgvMercadorias.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "Referencia", .HeaderText = "Referência", .Width = 90})
            dgvMercadorias.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "Descricao", .HeaderText = "Descrição", .Width = 300})
            dgvMercadorias.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "Preco", .HeaderText = "Preço", .Width = 80})
            Controls.AddRange({txtPesquisa, dgvMercadorias})
            txtPesquisa.Text = criterio
        End Sub

        Private Sub frmPesquisa_Load(sender As Object, e As EventArgs) Handles MyBase.Load
            Pesquisar()
            txtPesquisa.SelectionStart = txtPesquisa.Text.Length
        End Sub

        Private Sub Pesquisar()
            dgvMercadorias.Rows.Clear()
            mLista = New List(Of Mercadoria)
            Dim texto = txtPesquisa.Text.Trim()
            If texto.Length = 0 Then Return
            Try
                Dim controle As New ControleMercadoria(StringConexaoFactory.GetDefaultStringConnectionLocal())
                mLista = controle.BuscarAlternativo("(Descricao LIKE @texto OR Referencia LIKE @texto) AND NaoVender = @nao AND Desativado = @nao",
                                                    New Dictionary(Of String, Object) From {{"@texto", "%" & texto & "%"}, {"@nao", False}}).
                                  OrderBy(Function(m) m.Descricao).ToList()
            Catch ex As Exception
                LogException.Main(ex, "", True)
                MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            For Each m In mLista
                Dim valorPreco As Decimal
                Select Case mPerfilPreco
                    Case Preco.PrecoA : valorPreco = m.PrecoA
                    Case Preco.PrecoB : valorPreco = m.PrecoB
                    Case Preco.PrecoC : valorPreco = m.PrecoC
                    Case Else : valorPreco = m.PrecoVenda
                End Select
                If valorPreco = 0 Then valorPreco = m.PrecoVenda
                dgvMercadorias.Rows.Add(m.ID, m.Referencia, m.Descricao, valorPreco.ToString("N2"))
            Next
        End Sub

        Private Sub Escolher()
            If dgvMercadorias.CurrentRow Is Nothing OrElse dgvMercadorias.CurrentRow.Index >= mLista.Count Then Return
            Mercadoria = mLista(dgvMercadorias.CurrentRow.Index)
            DialogResult = DialogResult.OK
        End Sub

        Private Sub txtPesquisa_TextChanged(sender As Object, e As EventArgs) Handles txtPesquisa.TextChanged
            If IsHandleCreated Then Pesquisar()
        End Sub

        Private Sub frmPesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
            Select Case e.KeyCode
                Case Keys.Enter
                    e.SuppressKeyPress = True
                    Escolher()
                Case Keys.Escape
                    DialogResult = DialogResult.Cancel
                Case Keys.Down
                    If txtPesquisa.Focused AndAlso dgvMercadorias.Rows.Count > 0 Then
                        dgvMercadorias.Focus()
                        e.Handled = True
                    End If
            End Select
        End Sub

        Private Sub dgvMercadorias_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMercadorias.CellDoubleClick
            If e.RowIndex >= 0 Then Escolher()
        End Sub

    End Class

End Namespace
