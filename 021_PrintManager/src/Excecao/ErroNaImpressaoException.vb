Namespace Excecao
    ''' <summary>
    ''' Raised by the printer models when the printer reports an error or cannot be reached.
    ''' </summary>
    Public Class ErroNaImpressaoException
        Inherits Exception

        Public Sub New(mensagem As String)
            MyBase.New(mensagem)
        End Sub
    End Class
End Namespace
