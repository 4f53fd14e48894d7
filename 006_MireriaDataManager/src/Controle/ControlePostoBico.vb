' Binds the generic base controller to the A_CAIXA_POSTO_BICOS table for PostoBico records and
' adds nothing else.
Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControlePostoBico
    Inherits ControleBase(Of PostoBico)

    Private Const NOME_TABELA As String = "A_CAIXA_POSTO_BICOS"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
