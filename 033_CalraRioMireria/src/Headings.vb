''' <summary>
''' Only the "en" text is mapped; other languages are ignored.
''' </summary>
Public Class Headings
    Public Property en As String
End Class
