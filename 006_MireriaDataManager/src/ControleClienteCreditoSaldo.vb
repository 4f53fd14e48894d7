' Binds the generic base controller to A_CAIXA_CREDITO_CLIENTE_SALDO; because it sits outside the
' Controle namespace, it names Controle.ControleBase in full.
Imports Mireria.DataManager.Modelo

Public Class ControleClienteCreditoSaldo
    Inherits Controle.ControleBase(Of ClienteCreditoSaldo)

    Private Const NOME_TABELA As String = "A_CAIXA_CREDITO_CLIENTE_SALDO"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)


    End Sub


End Class
