Namespace Modelo
    ''' <summary>
    ''' Audit entry: action, date, time and user.
    ''' </summary>
    <Serializable>
    Public Class Auditoria
        Inherits ModeloBase

        Public Property Acao As String
        Public Property Datas As String
        Public Property Horas As String
        Public Property Usuario As String
    End Class
End Namespace
