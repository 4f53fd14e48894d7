Namespace Modelo
    ''' <summary>
    ''' Text message queued for sending (table A_CAIXA_SMS_ENVIO).
    ''' </summary>
    <Serializable>
    Public Class SMSEnvio
        Inherits ModeloBase

        Public Property Telefone As String
        Public Property Mensagem As String
    End Class
End Namespace
