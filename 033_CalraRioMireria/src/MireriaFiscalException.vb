''' <summary>
''' Exception type that adds nothing to Exception except a constructor passing its message to the
''' base.
''' </summary>
Public Class MireriaFiscalException : Inherits Exception

    Public Sub New(ByVal mensagem As String)
        MyBase.New(mensagem)
    End Sub

End Class
