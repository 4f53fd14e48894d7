Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleMesaConfig
    Inherits ControleBase(Of MesaConfig)

    Private Const NOME_TABELA As String = "mesaconfig"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
