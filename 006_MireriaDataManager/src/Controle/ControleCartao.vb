' Binds the generic base controller to the A_CAIXA_CARTAO_CREDITO table for Cartao records and
' adds no behavior of its own.
Imports Mireria.DataManager.Modelo
Imports Mireria.Config


Namespace Controle
Public Class ControleCartao
    Inherits ControleBase(Of Cartao)

    Private Const NOME_TABELA As String = "A_CAIXA_CARTAO_CREDITO"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)

    End Sub

End Class
End Namespace
