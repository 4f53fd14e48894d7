Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

Namespace Util.Redundancia
''' <summary>
''' The till's sales cache: the sales, their items and payments kept in the cache database
''' (StringConexaoFactory's CacheTemporario) while the server could not be reached.
''' </summary>
Public Class Core

    ''' <summary>
    ''' Before a fiscal reading or the day's closing: when the cache is a database apart from the
    ''' server and the server answers, the cached sales go to the server and leave the cache.
    ''' </summary>
    Public Sub ChecarEnviarCache()
        Dim servidor = StringConexaoFactory.GetDefaultStringConnectionRemoto()
        If StringConexaoFactory.GetDefaultStringConnectionCacheTemporario() = servidor Then Return
        If Not New Global.Mireria.DataManager.Driver.Driver(Of Pedido)(servidor).TestarServidorOnline() Then Return
        If ControleFactory(Of Pedido).GetCacheTemporario().BuscarTodos().Count = 0 Then Return

        Dim tabelas As Object() = {ControleFactory(Of Pedido).GetCacheTemporario(), ControleFactory(Of PedidoItem).GetCacheTemporario(), ControleFactory(Of Pagamento).GetCacheTemporario()}
        For Each tabela In tabelas
            tabela.Copiar(servidor)
        Next
        For Each tabela In tabelas
            tabela.Deletar()
        Next
    End Sub

End Class
End Namespace
