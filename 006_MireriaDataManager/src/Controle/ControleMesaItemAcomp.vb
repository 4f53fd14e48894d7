Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleMesaItemAcomp
    Inherits ControleBase(Of MesaItemAcomp)

    Private Const NOME_TABELA As String = "mesaitemacomp"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
