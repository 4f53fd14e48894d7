Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControlePainelChamadaRegistro
    Inherits ControleBase(Of PainelChamadaRegistro)

    Private Const NOME_TABELA As String = "A_CAIXA_PAINEL_CHAMADA_REGISTRO"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
