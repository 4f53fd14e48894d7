' Lets the user enter the cheques that pay a sale, checking their total against the expected
' amount. The constructor stores the expected amount and an optional list of cheques, and Load
' adds that list to the binding source behind the grid. Editing the value column keeps the entered
' and remaining totals current, and typing a full scanned line into the cheque-number cell splits
' it into bank, branch, account and cheque number. Keys F1, F3 and Delete mirror the buttons.
Option Compare Text

Imports System.ComponentModel
Imports Mireria.DataManager.Modelo

Public Class frmVendasCadastrarCheque

    ''' <summary>
    ''' The list may be Nothing or empty, and Load then starts with an empty grid and totals of
    ''' zero.
    ''' </summary>
    Public Sub New(ValorCheque As Double, listadeCheques As List(Of Cheque))
        ' This call is required by the designer.
        InitializeComponent()
        mvalorCheque = ValorCheque
        listaCheques = listadeCheques
    End Sub

    Private mvalorCheque As Double
    Private listaCheques As List(Of Cheque)

    Private Sub Confirmar()
        Dim ValorCheque As Double
        For Each dgrow As DataGridViewRow In ChequesDataGridView.Rows
            Dim PaymentType As String = dgrow.Cells(4).Value
            ValorCheque += dgrow.Cells("valor").Value
        Next
        ' Differences up to 0.05 pass, so entering 99.97 against 100.00 raises no warning.
        If Math.Abs(ValorCheque - mvalorCheque) > 0.05 Then
            MessageBox.Show("O valor informado na venda não é igual ao total dos cheques!", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End If
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub FormatarLeituraCheque(buffer As String)
        If buffer Is Nothing Then Exit Sub
        ' The account field reads indices 22 to 31, so anything shorter than 34 characters is
        ' ignored rather than cut short.
        If buffer.Length = 0 Or buffer.Length < 34 Then Exit Sub
        Dim Ncheque As String = buffer.Substring(13, 6)
        Dim NConta As String = buffer.Substring(22, 10)
        Dim Nbanco As String = buffer.Substring(1, 3)
        Dim Nag As String = buffer.Substring(4, 4)

        ' Writing the six-character number back into this cell raises CellValueChanged again, and
        ' that second call stops at the length check.
        Me.ChequesDataGridView.CurrentRow.Cells("NumeroCheque").Value = Ncheque
        Me.ChequesDataGridView.CurrentRow.Cells("NumeroConta").Value = NConta
        Me.ChequesDataGridView.CurrentRow.Cells("NumeroBanco").Value = Nbanco
        Me.ChequesDataGridView.CurrentRow.Cells("Agencia").Value = Nag
    End Sub

    Private Sub CalcularValores()
        Dim chequesBinding As BindingList(Of Cheque) = Me.ChequeBindingSource.List
        Dim totalInformado As Double = chequesBinding.Select(Function(item) item.Valor).Sum
        lbValorTotal.Text = totalInformado.ToString("0.00")
        ' The remaining amount is clamped at zero: with 100.00 expected and 120.00 entered it
        ' shows 0.00.
        Dim totalRestante As Double = IIf(mvalorCheque - totalInformado < 0, 0, mvalorCheque - totalInformado)
        lbValorRestante.Text = totalRestante.ToString("0.00")
    End Sub

    Private Sub DeletarRegistro()
        Try
            ' The grid's placeholder row for new entries is skipped.
            If Not ChequesDataGridView.CurrentRow.IsNewRow Then
                If MessageBox.Show(Me, "Deseja excluir o registro selecionado", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    ChequesDataGridView.Rows.Remove(ChequesDataGridView.CurrentRow)
                    CalcularValores()
                End If
            End If

        Catch ex As Exception
            ' Failures are logged instead of being shown as an unhandled error.
            LogException.Main(ex, "", True)
        End Try
    End Sub

    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click
        Confirmar()
    End Sub

    ''' <summary>
    ''' The button's FlatStyle is the only place this toggle state is kept: Flat shows "Não(F1)" and
    ''' Standard shows "Sim(F1)".
    ''' </summary>
    Private Sub btnAtivar_Click(sender As Object, e As EventArgs) Handles btnAtivar.Click
        If btnAtivar.FlatStyle = Windows.Forms.FlatStyle.Flat Then
            btnAtivar.FlatStyle = Windows.Forms.FlatStyle.Standard
            btnAtivar.Text = "Sim(F1)"

        Else
            btnAtivar.FlatStyle = Windows.Forms.FlatStyle.Flat
            btnAtivar.Text = "Não(F1)"
        End If
    End Sub

    Private Sub ChequesDataGridView_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles ChequesDataGridView.CellValueChanged
        Dim Coluna As String = ChequesDataGridView.Columns(e.ColumnIndex).Name
        If ChequesDataGridView.Columns(e.ColumnIndex).Name = "NumeroCheque" Then
            ' This handles a whole scanned line typed into the number cell.
            FormatarLeituraCheque(ChequesDataGridView.CurrentCell.Value)
        End If
        If ChequesDataGridView.Columns(e.ColumnIndex).Name = "Valor" Then
            CalcularValores()
        End If
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub


    Private Sub frmVendasCadastrarCheque_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F3 Then
            ' The handlers are called directly with Nothing arguments, and neither of them reads
            ' those arguments.
            btnConfirmar_Click(Nothing, Nothing)
        End If

        If e.KeyCode = Keys.F1 Then
            btnAtivar_Click(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.Delete Then
            DeletarRegistro()
        End If
    End Sub

    ''' <summary>
    ''' Cancelling here stops the grid's default error dialog when a typed value can't be converted,
    ''' such as text in the value column.
    ''' </summary>
    Private Sub ChequesDataGridView_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles ChequesDataGridView.DataError
        e.Cancel = True
    End Sub


    Private Sub ChequesDataGridView_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles ChequesDataGridView.EditingControlShowing
        Dim editor As TextBox = TryCast(e.Control, TextBox)
        ' The grid can reuse one editing TextBox for many cells, so the handler is removed first
        ' to stop it stacking or staying attached in other columns.
        If editor IsNot Nothing Then RemoveHandler editor.KeyPress, AddressOf tx_KeyPress
        If ChequesDataGridView.CurrentCell.ColumnIndex = 3 Then 'Desired Column
            Dim validar As TextBox = CType(e.Control, TextBox)
            AddHandler validar.KeyPress, AddressOf tx_KeyPress
        End If
    End Sub

    Private Sub tx_KeyPress(sender As Object, e As KeyPressEventArgs)

        ' Only the minus key is blocked, which stops negative entries in the value column.
        If e.KeyChar = "-" Then
            e.Handled = True
        End If

    End Sub

    Private Sub frmVendasCadastrarCheque_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim total As Double
        If listaCheques IsNot Nothing Then
            If listaCheques.Count > 0 Then
                For Each cheque In listaCheques
                    Me.ChequeBindingSource.Add(cheque)
                    total += cheque.Valor
                Next
            End If
        End If
        ' This computes the same totals as CalcularValores, but from the preloaded list.
        lbValorTotal.Text = total.ToString("0.00")
        Dim restante As Double = IIf(mvalorCheque - total < 0, 0, mvalorCheque - total)
        lbValorRestante.Text = restante.ToString("0.00")
    End Sub

    Private Sub ChequesDataGridView_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles ChequesDataGridView.CellClick
        Try
            ' Column 7 removes the row at once without asking, and any exception is discarded.
            If e.ColumnIndex = 7 AndAlso e.RowIndex >= 0 Then
                If Not ChequesDataGridView.CurrentRow.IsNewRow Then
                    ChequesDataGridView.Rows.Remove(ChequesDataGridView.CurrentRow)
                    CalcularValores()
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub
End Class
