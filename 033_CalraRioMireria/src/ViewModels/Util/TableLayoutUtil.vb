' Removes one row of controls from a TableLayoutPanel, shifts the rows below it up, and shrinks
' the form by the removed row's height. The instance counts its removals in contReference and
' subtracts that count from each index it is given. For example, removing row 2 and then row 5
' turns the second call's index into 4, where the former row 5 sits after the first shift. Both
' methods run the same steps and share that counter, so one instance should serve one panel.
Imports CalraRio.Mireria.ViewModels



Namespace ViewModels.Util

Public Class TableLayoutUtil
    Private contReference As Integer = 0
    Private contCellReference As Integer = 0

    Public Sub RemoveRowFromTableByindex(form As Form, panel As TableLayoutPanel, row_index_to_remove As Integer)
        Dim row_heigth As Integer = 0
        row_index_to_remove -= contReference
        ' Only the upper bound is checked; column 0 of the target row must hold a control, or
        ' reading its Height fails.
        If (row_index_to_remove < panel.RowCount) Then

            ' The form shrinks by the height of the control in column 0, not by the row style's
            ' size.
            row_heigth = row_heigth + panel.GetControlFromPosition(0, row_index_to_remove).Height

            For i As Integer = 0 To panel.ColumnCount - 1
                Dim ctrl = panel.GetControlFromPosition(i, row_index_to_remove)
                panel.Controls.Remove(ctrl)
            Next

            For i As Integer = row_index_to_remove + 1 To panel.RowCount - 1
                For j As Integer = 0 To panel.ColumnCount - 1
                    Dim ctrl = panel.GetControlFromPosition(j, i)
                    If ctrl IsNot Nothing Then
                        ' Moves each later control up one row so that no gap remains where the
                        ' removed row was.
                        panel.SetRow(ctrl, i - 1)
                    End If
                Next
            Next
            ' The last style is dropped, so the remaining rows take the styles of the positions
            ' they move into.
            panel.RowStyles.RemoveAt(panel.RowCount - 1)
            panel.RowCount -= 1
            contReference += 1

            form.Height = form.Height - row_heigth
        End If
    End Sub

    ''' <summary>
    ''' Same steps as RemoveRowFromTableByindex, sharing its removal counter.
    ''' </summary>
    Public Sub RemoveCelFromTableByindex(form As Form, panel As TableLayoutPanel, cell_index_to_remove As Integer)
        Dim row_heigth As Integer = 0
        cell_index_to_remove -= contReference
        If (cell_index_to_remove < panel.RowCount) Then

            row_heigth = row_heigth + panel.GetControlFromPosition(0, cell_index_to_remove).Height

            For i As Integer = 0 To panel.ColumnCount - 1
                Dim ctrl = panel.GetControlFromPosition(i, cell_index_to_remove)
                panel.Controls.Remove(ctrl)
            Next

            For i As Integer = cell_index_to_remove + 1 To panel.RowCount - 1
                For j As Integer = 0 To panel.ColumnCount - 1
                    Dim ctrl = panel.GetControlFromPosition(j, i)
                    If ctrl IsNot Nothing Then
                        panel.SetRow(ctrl, i - 1)
                    End If
                Next
            Next
            panel.RowStyles.RemoveAt(panel.RowCount - 1)
            panel.RowCount -= 1
            contReference += 1

            form.Height = form.Height - row_heigth
        End If
    End Sub

End Class
End Namespace
