Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleEmpresa
    Inherits ControleBase(Of Empresa)

    Private Const NOME_TABELA As String = "A_CAIXA_EMPRESA"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
