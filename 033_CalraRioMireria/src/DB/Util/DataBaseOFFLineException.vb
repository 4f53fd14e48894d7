Namespace DB.Util
''' <summary>
''' The catalogue refresh found the database server offline (CacheUtil.AtualizarTodos, when asked
''' to throw).
''' </summary>
Public Class DataBaseOFFLineException
    Inherits Exception

    Public Sub New()
        MyBase.New("Servidor não disponível")
    End Sub
End Class
End Namespace
