' Collects the cheques for a sale in a grid bound to a Cheque binding source. When a NumeroCheque
' cell changes, its text is read as a scanned line and cut at fixed positions into cheque, account
' and bank numbers for the current row. An edit to Valor recomputes the total label. F1 switches
' whether the reader is in use, exposed through UsouLeitor, and F3 confirms with OK. Option
' Compare Text makes the column-name checks case-insensitive.
Option Compare Text

Imports Mireria.DataManager.Modelo

Public Class frmVendasCadastrarChequeSitef
    Private listaCheques As List(Of Cheque)
    Private mUsouLeitor As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property UsouLeitor() As Boolean
        Get
            Return mUsouLeitor
        End Get
        Set(ByVal value As Boolean)
            mUsouLeitor = value
        End Set
    End Property

    Private Sub Confirmar()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Null input and lines under 34 characters are ignored, which covers the furthest slice,
    ''' ending at index 31. Bank comes from indices 1 to 3, cheque from 13 to 18 and account from 22
    ''' to 31.
    ''' </summary>
    Private Sub FormatarLeituraCheque(ByVal buffer As String)
        If buffer Is Nothing Then
            Exit Sub
        End If

        If buffer.Length = 0 Or buffer.Length < 34 Then
            Exit Sub
        End If

        Dim numeroCheque As String
        Dim numeroConta As String
        Dim numeroBanco As String
        Dim numeroAgencia As String

        numeroCheque = buffer.Substring(13, 6)
        numeroConta = buffer.Substring(22, 10)
        numeroBanco = buffer.Substring(1, 3)
        numeroAgencia = buffer.Substring(4, 4)

        ' Writing this cell raises CellValueChanged again, but the 6-character value then exits
        ' early at the length check.
        ChequesDataGridView.CurrentRow.Cells("NumeroCheque").Value = numeroCheque
        ChequesDataGridView.CurrentRow.Cells("NumeroConta").Value = numeroConta
        ChequesDataGridView.CurrentRow.Cells("NumeroBanco").Value = numeroBanco

    End Sub

    Private Sub btnConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfirmar.Click
        Confirmar()
    End Sub

    Private Sub btnAtivar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAtivar.Click
        ' Flat style marks the reader as in use. Each click flips style, caption and flag
        ' together, so UsouLeitor matches the button.
        If btnAtivar.FlatStyle = FlatStyle.Flat Then
            btnAtivar.FlatStyle = FlatStyle.Standard
            btnAtivar.Text = "Sim(F1)"
            mUsouLeitor = False
        Else
            btnAtivar.FlatStyle = FlatStyle.Flat
            btnAtivar.Text = "Não(F1)"
            mUsouLeitor = True
        End If

    End Sub

    Private Sub ChequesDataGridView_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ChequesDataGridView.CellValueChanged
        Dim nomeColuna As String
        nomeColuna = ChequesDataGridView.Columns(e.ColumnIndex).Name

        If ChequesDataGridView.Columns(e.ColumnIndex).Name = "NumeroCheque" Then
            FormatarLeituraCheque(CStr(ChequesDataGridView.CurrentCell.Value))
        End If

        If ChequesDataGridView.Columns(e.ColumnIndex).Name = "Valor" Then
            Dim listaDeProdutos As System.ComponentModel.BindingList(Of Cheque)
            listaDeProdutos = CType(Me.ChequeBindingSource.List, System.ComponentModel.BindingList(Of Cheque))
            Dim ValorTotal As Double
            ' The total sums every bound cheque, not only the edited row. For example, 10.5 and 20
            ' show as 30.50.
            ValorTotal = (From item In listaDeProdutos Select item.Valor).Sum
            lbValorTotal.Text = ValorTotal.ToString("0.00")
        End If

    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Me.Dispose()
    End Sub

    Private Sub frmVendasCadastrarCheque_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' The button handlers ignore their arguments, so Nothing is passed.
        If e.KeyCode = Keys.F3 Then
            btnConfirmar_Click(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.F1 Then
            btnAtivar_Click(Nothing, Nothing)
        End If

    End Sub

    Private Sub ChequesDataGridView_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles ChequesDataGridView.DataError
        ' Handling the event stops the grid from showing its default error dialog when a typed
        ' value can't be converted.
        e.Cancel = True
    End Sub

    Private Sub ChequesDataGridView_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles ChequesDataGridView.EditingControlShowing
        Dim textBox As TextBox
        textBox = CType(e.Control, TextBox)
        ' The grid can reuse the same editing TextBox, so removing the handler first keeps
        ' KeyPress from firing more than once.
        RemoveHandler textBox.KeyPress, New KeyPressEventHandler(AddressOf tx_KeyPress)
        AddHandler textBox.KeyPress, New KeyPressEventHandler(AddressOf tx_KeyPress)
    End Sub

    Private Sub tx_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' The key is swallowed when DigitacaoNumerica.Numeros returns True.
        e.Handled = DigitacaoNumerica.Numeros(e, "")
    End Sub

End Class
