' Keyboard and focus handling for the product search form. Function keys open a fiscal menu, reset
' the filters or cancel the dialog, Tab moves between rows of the product grid, and leaving a
' filter box runs that box's filter. The MireriaConfig flag Vendas_PesquisaAutoCompletar decides
' when filtering happens: when true, typing in txtCor refilters the grade at once; when false,
' each filter waits until its box loses focus. Enter is swallowed in both grids so the default row
' advance never happens.
Imports Mireria
Imports Mireria.Configuracao

Partial Public Class frmPesquisa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pairs the field a search starts from with the text being searched.
    ''' </summary>
    Public Structure PesquisaInicial
        Dim Tipo As TipoPesquisa
        Dim ValorPesquisado As String
    End Structure

    Public Enum TipoPesquisa
        REFERENCIA
        CODIGO
        CODIGO_BARRAS
        DESCRICAO
    End Enum

    Private Sub txtCor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCor.TextChanged
        If Configuracao.MireriaConfig.Vendas_PesquisaAutoCompletar = True Then
            FiltrarMercadoriasGrade()
        End If
    End Sub
    Private Sub frmPesquisa_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        ' The fiscal menu opens modally only when NFCe, SAT and MEI are all disabled; any one of
        ' them enabled makes F3 do nothing.
        If e.KeyCode = Keys.F3 Then
            If Configuracao.MireriaConfig.NFCe_Ativado = True Then
                Return
            End If
            If Configuracao.MireriaConfig.SAT_Ativado = True Then
                Return
            End If
            If Configuracao.MireriaConfig.MEI_Ativado = True Then
                Return
            End If
            Dim menu As New frmMenuFiscal
            menu.ShowDialog(Me)
            menu.Dispose()
        End If
        ' F6 without Ctrl clears every filter, resets the price to the comma-decimal "0,00", drops
        ' both grid selections, then focuses the box named by Vendas_FocoInicialPesquisa; a value
        ' matching no Case leaves focus where it was.
        If e.KeyCode = Keys.F6 And Not e.Control = True Then
            txtFReferencia.Text = String.Empty
            txtFDescricao.Text = String.Empty
            txtFCodigo.Text = String.Empty
            txtFBarras.Text = String.Empty
            txtTamanho.Text = String.Empty
            txtCor.Text = String.Empty
            txtPreco.Text = "0,00"
            dgvGrade.ClearSelection()
            dgvMercadorias.ClearSelection()
            Select Case MireriaConfig.Vendas_FocoInicialPesquisa
                Case Configuracao.Modelos.Tipos.FocoInicial.Codigo
                    txtFCodigo.Focus()
                Case Configuracao.Modelos.Tipos.FocoInicial.CodigoBarras
                    txtFBarras.Focus()
                Case Configuracao.Modelos.Tipos.FocoInicial.Descricao
                    txtFDescricao.Focus()
                Case Configuracao.Modelos.Tipos.FocoInicial.Referencia
                    txtFReferencia.Focus()
            End Select
        End If

        If e.KeyCode = Keys.Escape Then
            ' DialogResult is set before closing so the caller of ShowDialog receives Cancel.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    Private Sub dgvMercadorias_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvMercadorias.KeyDown
        If e.KeyCode = Keys.Tab Then
            ' Tab moves down one row and wraps, while Shift+Tab moves up but stops at the top
            ' instead of wrapping. With 3 rows, Tab on row 2 gives 3 > 2, so it goes to row 0;
            ' Shift+Tab on row 0 gives -1 and stays on row 0. Any modifier other than Shift alone
            ' counts as forward, and the column is always 0.
            If e.Modifiers <> Keys.Shift Then
                Dim rowIndex As Integer = dgvMercadorias.CurrentCell.RowIndex
                rowIndex = rowIndex + 1
                If rowIndex > dgvMercadorias.RowCount - 1 Then
                    dgvMercadorias.CurrentCell = dgvMercadorias(0, 0)
                Else
                    dgvMercadorias.CurrentCell = dgvMercadorias(0, rowIndex)
                End If
                ' Marking the key handled keeps Tab from moving focus out of the grid.
                e.Handled = True
            Else
                Dim rowIndex As Integer = dgvMercadorias.CurrentCell.RowIndex
                rowIndex = rowIndex - 1
                If rowIndex < 0 Then
                    dgvMercadorias.CurrentCell = dgvMercadorias(0, 0)
                Else
                    dgvMercadorias.CurrentCell = dgvMercadorias(0, rowIndex)
                End If
                e.Handled = True
            End If
        End If

        If e.KeyCode = Keys.Return Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtFCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFCodigo.KeyPress
        ' The keystroke is rejected when Numeros returns True for it, given the key and the box's
        ' current text.
        e.Handled = DigitacaoNumerica.Numeros(e, CType(sender, TextBox).Text)
    End Sub

    Private Sub btnfechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Closes without setting DialogResult.
        Me.Close()
    End Sub

    Private Sub txtFReferencia_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFReferencia.Leave
        ' With auto-complete off, each filter box runs its own filter on Leave; size and colour
        ' both refilter the grade.
        If Configuracao.MireriaConfig.Vendas_PesquisaAutoCompletar = False Then
            FiltrarReferencia()
        End If
    End Sub

    Private Sub txtFDescricao_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFDescricao.Leave
        If Configuracao.MireriaConfig.Vendas_PesquisaAutoCompletar = False Then
            FiltrarDescricao()
        End If

    End Sub

    Private Sub txtFCodigo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFCodigo.Leave
        If Configuracao.MireriaConfig.Vendas_PesquisaAutoCompletar = False Then
            FiltrarCodigo()
        End If
    End Sub

    Private Sub txtFBarras_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFBarras.Leave
        If Configuracao.MireriaConfig.Vendas_PesquisaAutoCompletar = False Then
            FiltrarCodigoBarras()
        End If

    End Sub

    Private Sub txtTamanho_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTamanho.Leave
        If Configuracao.MireriaConfig.Vendas_PesquisaAutoCompletar = False Then
            FiltrarMercadoriasGrade()
        End If
    End Sub

    Private Sub txtCor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCor.Leave
        If Configuracao.MireriaConfig.Vendas_PesquisaAutoCompletar = False Then
            FiltrarMercadoriasGrade()
        End If
    End Sub

    Private Sub dgvGrade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvGrade.KeyDown
        ' As in the product grid, Enter is consumed so it does not move to the next row.
        If e.KeyCode = Keys.Return Then
            e.Handled = True
        End If
    End Sub
End Class
