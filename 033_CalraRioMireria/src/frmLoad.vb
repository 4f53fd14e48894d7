''' <summary>
''' Declares the frmLoad form class, which has no members or behavior of its own here.
''' </summary>
Public Class frmLoad
End Class
