Imports Mireria.DataManager.Modelo

Namespace Controle
<IgnorarControleCache>
Public Class ControleECFConfig
    Inherits ControleBase(Of ECFConfig)

    Private Const NOME_TABELA As String = "ECFConfig"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
