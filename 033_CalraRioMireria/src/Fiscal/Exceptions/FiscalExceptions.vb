' Declares two fiscal-printer exception types that carry only a message and are told apart by
' type.
Namespace Fiscal.Exceptions
Public Class FiscalCupomAbertoException
    Inherits Exception
    Public Sub New(ByVal mensagem As String)
        MyBase.New(mensagem)
    End Sub
End Class

Public Class FiscalSemComunicacaoException
    Inherits Exception
    Public Sub New(ByVal mensagem As String)
        MyBase.New(mensagem)
    End Sub
End Class
End Namespace
