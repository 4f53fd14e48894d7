Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleMesa
    Inherits ControleBase(Of Mesa)

    Private Const NOME_TABELA As String = "mesa"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

    ''' <summary>
    ''' The table with its items (its rows of mesaitem), as the callers that close or bill a table
    ''' read them.
    ''' </summary>
    Public Shadows Function BuscarById(id As Integer) As Mesa
        Dim mesa = MyBase.BuscarById(id)
        If mesa IsNot Nothing Then mesa.Itens = New ControleMesaItem(mStringConexao).BuscarByField("IDMesa", id)
        Return mesa
    End Function

    ''' <summary>
    ''' The tables matching where, each with its items (as the print service's check requests read
    ''' them); BuscarByWhereSemItens reads the tables alone.
    ''' </summary>
    Public Shadows Function BuscarByWhere(ByVal where As String) As List(Of Mesa)
        Dim mesas = MyBase.BuscarByWhere(where)
        For Each mesa In mesas
            mesa.Itens = New ControleMesaItem(mStringConexao).BuscarByField("IDMesa", mesa.ID)
        Next
        Return mesas
    End Function

    ''' <summary>
    ''' The tables matching where, without their items.
    ''' </summary>
    Public Function BuscarByWhereSemItens(ByVal where As String) As List(Of Mesa)
        Return MyBase.BuscarByWhere(where)
    End Function

End Class
End Namespace
