' Binds the generic base controller to the tipo table for ClienteTipo records and adds no
' behavior.
Imports Mireria.DataManager.Modelo

Public Class ControleClienteTipo
    Inherits Controle.ControleBase(Of ClienteTipo)

    Private Const NOME_TABELA As String = "tipo"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
