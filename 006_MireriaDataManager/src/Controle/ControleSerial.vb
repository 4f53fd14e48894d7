' Binds the generic base controller to the A_CAIXA_MERCADORIAS_SERIAL table for Serial records and
' adds nothing else.
Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleSerial
    Inherits ControleBase(Of Serial)

    Private Const NOME_TABELA As String = "A_CAIXA_MERCADORIAS_SERIAL"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
