' Declares four TEF exception types that carry only a message, so callers can catch each TEF
' outcome separately by type.
Namespace Fiscal.TEF.Exceptions
Public Class UltimaTransacaoCanceladaException
    Inherits Exception
    ''' <summary>
    ''' The message goes unchanged to Exception; none of these types sets an inner exception.
    ''' </summary>
    Public Sub New(ByVal mensagem As String)
        MyBase.New(mensagem)
    End Sub
End Class

Public Class TEFCancelarOperacaoException
    Inherits Exception
    Public Sub New(ByVal mensagem As String)
        MyBase.New(mensagem)
    End Sub
End Class

Public Class TEFAbortarOperacaoException
    Inherits Exception
    Public Sub New(ByVal mensagem As String)
        MyBase.New(mensagem)
    End Sub
End Class

Public Class TEFGerenciadorInativoException
    Inherits Exception
    Public Sub New(ByVal mensagem As String)
        MyBase.New(mensagem)
    End Sub
End Class
End Namespace
