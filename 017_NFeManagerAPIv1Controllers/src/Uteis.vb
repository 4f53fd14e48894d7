''' <summary>
''' Funções de apoio dos controllers.
''' </summary>
Public Class Uteis

    ''' <summary>
    ''' Devolve Padrao quando Valor é Nothing, DBNull ou texto vazio; senão devolve Valor.
    ''' </summary>
    Public Shared Function nz(Valor As Object, Padrao As Object) As Object
        If Valor Is Nothing OrElse IsDBNull(Valor) OrElse CStr(Valor) = "" Then Return Padrao
        Return Valor
    End Function

End Class
