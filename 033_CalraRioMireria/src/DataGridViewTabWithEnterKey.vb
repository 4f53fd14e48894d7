''' <summary>
''' Enter moves one cell to the right, wrapping to the first column of the next row.
''' </summary>
Friend Class DataGridViewTabWithEnterKey
    Inherits System.Windows.Forms.DataGridView

    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        If keyData = Keys.Enter AndAlso CurrentCell IsNot Nothing Then
            ' obtendo a linha e coluna atual
            Dim iCol As Integer = CurrentCell.ColumnIndex
            Dim iRow As Integer = CurrentCell.RowIndex

            ' não posso descer até o fim
            If iRow <> NewRowIndex Then
                ' mudando para uma linha abaixo após alcançar o final da coluna
                If iCol = Columns.Count - 1 Then
                    ' Set to -1 so the +1 below lands on column 0: with 5 columns, Enter in column
                    ' 4 of row 2 goes to column 0 of row 3.
                    iCol = -1
                    iRow += 1
                End If
                ' Past the last row the move throws, and the edit is cancelled instead.
                Try
                    CurrentCell = Item(iCol + 1, iRow)
                Catch ex As Exception
                    CancelEdit()
                End Try
            End If
            ' True consumes Enter so the base grid does not move down a row.
            Return True
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        If e.KeyData = Keys.Enter AndAlso CurrentCell IsNot Nothing Then
            ' obtendo a linha e coluna atual
            Dim iCol As Integer = CurrentCell.ColumnIndex
            Dim iRow As Integer = CurrentCell.RowIndex

            ' não posso descer até o fim
            If iRow <> NewRowIndex Then
                ' mudando para uma linha abaixo após alcançar o final da coluna
                If iCol = Columns.Count - 1 Then
                    iCol = -1
                    iRow += 1
                End If
                Try
                    CurrentCell = Item(iCol + 1, iRow)
                Catch ex As Exception
                    CancelEdit()
                End Try
            End If
            e.Handled = True
        End If

        MyBase.OnKeyDown(e)
    End Sub

End Class
