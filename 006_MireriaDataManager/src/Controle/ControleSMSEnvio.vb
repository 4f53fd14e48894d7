' Binds the generic base controller to the A_CAIXA_SMS_ENVIO table for SMSEnvio records, with the
' class marked IgnorarControleCache.
Imports Mireria.DataManager.Modelo

Namespace Controle
<IgnorarControleCache>
Public Class ControleSMSEnvio
    Inherits ControleBase(Of SMSEnvio)

    Private Const NOME_TABELA As String = "A_CAIXA_SMS_ENVIO"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub


End Class
End Namespace
