Namespace Servicos
''' <summary>
''' The one task that saves sales to the database. Finalizando is True while a sale is being
''' saved; the program's shutdown (My.MyApplication) waits until it turns False.
''' </summary>
Public Class SalvarVendaTask

    Private Shared mInstancia As SalvarVendaTask

    Public Shared Function GetInstance() As SalvarVendaTask
        If mInstancia Is Nothing Then mInstancia = New SalvarVendaTask()
        Return mInstancia
    End Function

    Public Property Finalizando As Boolean

End Class
End Namespace
