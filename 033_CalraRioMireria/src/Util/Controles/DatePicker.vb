''' <summary>A date picker whose date is also read as the short date text (the grid's date editor).</summary>
Public Class DatePicker
    Inherits DateTimePicker

    Public Function ToShortDateString() As String
        Return Value.ToShortDateString()
    End Function
End Class
