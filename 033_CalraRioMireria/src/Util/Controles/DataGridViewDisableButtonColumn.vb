''' <summary>A grid column of buttons that can be disabled cell by cell (the payment grid's POS button).</summary>
Public Class DataGridViewDisableButtonColumn
    Inherits DataGridViewButtonColumn

    Public Sub New()
        CellTemplate = New DataGridViewDisableButtonCell()
    End Sub
End Class

''' <summary>A button cell that is drawn greyed out and does nothing while Enabled is False (as it starts).</summary>
Public Class DataGridViewDisableButtonCell
    Inherits DataGridViewButtonCell

    Public Property Enabled As Boolean

    Public Overrides Function Clone() As Object
        Dim celula = CType(MyBase.Clone(), DataGridViewDisableButtonCell)
        celula.Enabled = Enabled
        Return celula
    End Function

    Protected Overrides Sub Paint(graphics As Graphics, clipBounds As Rectangle, cellBounds As Rectangle, rowIndex As Integer,
                                  elementState As DataGridViewElementStates, value As Object, formattedValue As Object, errorText As String,
                                  cellStyle As DataGridViewCellStyle, advancedBorderStyle As DataGridViewAdvancedBorderStyle, paintParts As DataGridViewPaintParts)
        If Enabled Then
            MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, elementState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)
            Return
        End If
        Using fundo As New SolidBrush(cellStyle.BackColor)
            graphics.FillRectangle(fundo, cellBounds)
        End Using
        PaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)
        Dim botao = New Rectangle(cellBounds.X + 2, cellBounds.Y + 2, cellBounds.Width - 4, cellBounds.Height - 4)
        ButtonRenderer.DrawButton(graphics, botao, VisualStyles.PushButtonState.Disabled)
        If TypeOf formattedValue Is String Then
            TextRenderer.DrawText(graphics, CStr(formattedValue), DataGridView.Font, botao, SystemColors.GrayText)
        End If
    End Sub
End Class
