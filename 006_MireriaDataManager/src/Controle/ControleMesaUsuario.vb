Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleMesaUsuario
    Inherits ControleBase(Of MesaUsuario)

    Private Const NOME_TABELA As String = "mesausuario"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
