Imports Mireria.Configuracao.Enuns

Namespace Driver
    ''' <summary>
    ''' Typed access to the driver that fits a connection string; T is the model Mapear fills.
    ''' </summary>
    Public Class Driver(Of T)
        Private ReadOnly mDriver As GenericDriver

        Public Sub New(stringConexao As String)
            mDriver = GenericDriver.Criar(stringConexao)
        End Sub

        Public Function CreateCommand(Optional tipo As TipoLocal = TipoLocal.Local) As IDbCommand
            Return mDriver.CreateCommand(tipo)
        End Function

        Public Function ExecuteNoQuery(command As IDbCommand) As Integer
            Return mDriver.ExecuteNoQuery(command)
        End Function

        Public Function ExecuteNoQuery(commandText As String) As Integer
            Return mDriver.ExecuteNoQuery(commandText)
        End Function

        Public Function GetDataTable(sql As String) As DataTable
            Return mDriver.GetDataTable(sql)
        End Function

        Public Function GetDateTime() As Date
            Return mDriver.GetDateTime()
        End Function

        Public Function TestarServidorOnline() As Boolean
            Return mDriver.TestConection()
        End Function

        ''' <summary>
        ''' Other name of TestarServidorOnline.
        ''' </summary>
        Public Function TestarConexao() As Boolean
            Return TestarServidorOnline()
        End Function

        ''' <summary>
        ''' Inserts every item of the list into nomeTabela on this connection, keys kept.
        ''' </summary>
        Public Function Copiar(lista As IEnumerable, nomeTabela As String) As Boolean
            Return mDriver.Copiar(lista, nomeTabela)
        End Function

        Public Sub Mapear(lista As IList, dataTable As DataTable)
            SQLCreator.Mapear(lista, dataTable, GetType(T))
        End Sub
    End Class
End Namespace
