Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleMesaAdiantamento
    Inherits ControleBase(Of MesaAdiantamento)

    Private Const NOME_TABELA As String = "mesaadiantamentos"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
