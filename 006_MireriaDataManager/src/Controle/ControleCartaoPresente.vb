Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleCartaoPresente
    Inherits ControleBase(Of CartaoPresente)

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, CartaoPresente.NOME_TABELA)
    End Sub

End Class
End Namespace
