Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleEmpresaContato
    Inherits ControleBase(Of EmpresaContato)

    Private Const NOME_TABELA As String = "A_CAIXA_EMPRESA_CONTATOS"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
