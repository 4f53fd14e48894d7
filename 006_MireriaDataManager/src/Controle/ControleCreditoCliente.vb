' Binds the generic base controller to the A_CAIXA_CREDITO_CLIENTE table for CreditoCliente
' records, with the class marked IgnorarControleCache.
Imports Mireria.DataManager.Modelo

Namespace Controle
<IgnorarControleCache>
Public Class ControleCreditoCliente
    Inherits ControleBase(Of CreditoCliente)

    Private Const NOME_TABELA As String = "A_CAIXA_CREDITO_CLIENTE"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)

    End Sub

End Class
End Namespace
