' Lets the user pick a client from a grid loaded from A_CAIXA_CLIENTE, narrowing the list by
' typing in textFiltro, and returns the choice through Codigo and Cliente with DialogResult OK. On
' load, a lazily built ControleCliente fills a BindingSource with a DataTable, and the same
' instance later fetches the chosen client by ID. Focus passes between the filter box and the
' grid: Down enters the grid, and other keys in the grid send focus back. Enter or a double-click
' confirms, Escape cancels, and F10 registers a new client and reloads the grid.
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports System.ComponentModel

Public Class frmBarSelecionarCliente

    Public ReadOnly Property Codigo As Integer
        Get
            Return mCodigo
        End Get
    End Property

    ''' <summary>
    ''' Filled from the ID cell of the confirmed row, and 0 when that value doesn't parse as an
    ''' integer.
    ''' </summary>
    Private mCodigo As Integer

    ''' <summary>
    ''' Nothing until a row is confirmed, then set from ControleCliente.BuscarById.
    ''' </summary>
    Public Property Cliente() As Cliente

    ''' <summary>
    ''' The filter expression and the ID lookup refer to these column names.
    ''' </summary>
    Private Const QUERY As String = "SELECT ID, NomeFantasia, RazaoSocial, Fone
            FROM A_CAIXA_CLIENTE"

    Private mControle As ControleCliente
    ''' <summary>
    ''' Down in the filter box moves focus into the grid, pairing with the grid handler that sends
    ''' other keys back.
    ''' </summary>
    Private Sub MoverFoco(ByVal e As System.Windows.Forms.KeyEventArgs, ByVal ac As System.Windows.Forms.Control)
        If e.KeyCode = Keys.Down Then
            datagridClientes.Focus()
        End If
    End Sub

    Private Sub PreencherGrid()
        ' A table, whose view takes the filter expression of textFiltro (a list of models takes none).
        BindingSourceClientes.DataSource = GetControle.GetDriver.GetDataTable(QUERY)
        datagridClientes.DataSource = BindingSourceClientes
        ' False: only the list's values changed, not its schema.
        BindingSourceClientes.ResetBindings(False)
    End Sub

    Private Function GetControle() As ControleCliente
        ' Created once, on first use, so loading and later lookups share one instance and one
        ' connection string.
        If mControle Is Nothing Then

            Dim strcon As String = StringConexaoFactory.GetDefaultStringConnectionLocal()
            mControle = New ControleCliente(strcon)
        End If
        Return mControle
    End Function

    Private Sub frmBarSelecionarCliente_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' A failure is logged and shown, and the form still opens with an unbound grid.
            PreencherGrid()
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnCloseForm_Click(sender As Object, e As EventArgs) Handles barraTitulo.OnCloseClick
        Me.Close()
    End Sub

    Private Sub datagridClientes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles datagridClientes.KeyDown

        ' Tab is taken over to step row by row in the first column instead of leaving the grid.
        ' Any modifier state other than exactly Shift, such as Ctrl+Tab, counts as forward.
        If e.KeyCode = Keys.Tab AndAlso datagridClientes.CurrentCell IsNot Nothing Then
            If e.Modifiers <> Keys.Shift Then
                Dim row As Integer = datagridClientes.CurrentCell.RowIndex
                row = row + 1

                ' With 5 rows, Tab on row index 4 gives 5, which is past RowCount - 1 = 4, so it
                ' wraps to row 0.
                If (row > datagridClientes.RowCount - 1) Then
                    ' Past the last row: go back to the first row
                    datagridClientes.CurrentCell = datagridClientes.Item(0, 0)
                Else
                    ' Goes to the next cell!
                    datagridClientes.CurrentCell = datagridClientes.Item(0, row)
                End If
                ' Put this line because this action simulates
                ' the tab, so the next control will be lose focus
                e.Handled = True
            Else
                Dim row As Integer = datagridClientes.CurrentCell.RowIndex
                row = row - 1

                If (row < 0) Then
                    ' Already on the first row: stay on it
                    datagridClientes.CurrentCell = datagridClientes.Item(0, 0)
                Else
                    ' Goes to the previous cell
                    datagridClientes.CurrentCell = datagridClientes.Item(0, row)
                End If
                e.Handled = True
            End If

        End If

        If e.KeyCode = Keys.Enter Then
            ' Keeps the grid from treating Enter as a move to the next row before the current one
            ' is read.
            e.SuppressKeyPress = True

            If datagridClientes.CurrentRow IsNot Nothing Then
                ' A value that isn't an integer leaves mCodigo at 0, and that 0 is still passed to
                ' BuscarById.
                Integer.TryParse(datagridClientes.CurrentRow.Cells("ID").Value, mCodigo)
                Cliente = GetControle.BuscarById(mCodigo)
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If

        ' Every other key, including Tab and Enter handled above, sends focus to the filter box.
        If (e.KeyCode <> Keys.Up AndAlso e.KeyCode <> Keys.Down) Then
            textFiltro.Focus()
        End If


    End Sub


    Private Sub textFiltro_KeyUp(sender As Object, e As KeyEventArgs) Handles textFiltro.KeyUp
        MoverFoco(e, Me.ActiveControl)
    End Sub

    Private Sub textFiltro_TextChanged(sender As Object, e As EventArgs) Handles textFiltro.TextChanged
        Try
            ' Single quotes are doubled because the value is placed inside quoted string literals
            ' of a DataColumn expression.
            Dim valor As String = textFiltro.Text.Replace("'", "''")
            ' Name fields get a contains match with wildcards escaped, while Fone must equal the
            ' text exactly. For 50% the name test becomes like '*50[%]*' and the phone test Fone =
            ' '50%'.
            Dim filter As String = String.Format(" NomeFantasia like '*{0}*' or RazaoSocial like '*{0}*' or Fone = '{1}' ", EscaparLike(valor), valor)
            BindingSourceClientes.Filter = filter
        Catch ex As Exception
            ' An expression the BindingSource rejects is logged and shown instead of ending the
            ' event.
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Shared Function EscaparLike(ByVal valor As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each c As Char In valor
            ' Brackets and both wildcards are wrapped in [] so they match literally in a LIKE
            ' pattern; a*b becomes a[*]b.
            If c = "["c OrElse c = "]"c OrElse c = "*"c OrElse c = "%"c Then
                sb.Append("[").Append(c).Append("]")
            Else
                sb.Append(c)
            End If
        Next
        Return sb.ToString()
    End Function

    Private Sub btnNovo_Click(sender As Object, e As EventArgs)
        Dim frm As New frmClienteCadastro(False)
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PreencherGrid()
            textFiltro.Focus()
        End If
    End Sub

    Private Sub frmBarSelecionarCliente_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closings reported with CloseReason.None are cancelled, so the form stays open.
        If e.CloseReason = CloseReason.None Then
            e.Cancel = True
        End If
    End Sub

    Private Sub frmBarSelecionarCliente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F10 Then
            ' On OK, the table is reloaded so the new record can be picked.
            Dim frm As New frmClienteCadastro(False)
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                PreencherGrid()
                textFiltro.Focus()
            End If
        End If
        If e.KeyCode = Keys.Escape Then
            ' Codigo and Cliente are left as they were.
            Me.Close()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub datagridClientes_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles datagridClientes.CellDoubleClick
        ' Same confirmation as Enter in the grid, reading the grid's current row.
        If datagridClientes.CurrentRow Is Nothing Then Return
        Integer.TryParse(datagridClientes.CurrentRow.Cells("ID").Value, mCodigo)
        Cliente = GetControle.BuscarById(mCodigo)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

End Class
