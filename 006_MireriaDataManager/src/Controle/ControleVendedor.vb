' Binds the generic base controller to the A_CAIXA_VENDEDORES table; ControlePedido uses it to
' fill each order's Vendedor.
Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleVendedor
    Inherits ControleBase(Of Vendedor)

    Private Const NOME_TABELA As String = "A_CAIXA_VENDEDORES"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)


    End Sub


End Class
End Namespace
