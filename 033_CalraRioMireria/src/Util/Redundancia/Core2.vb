Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

Namespace Util.Redundancia
''' <summary>
''' The redundancy core as the catalogue refresh asks it (CacheUtil): whether sales made while the
''' server could not be reached still wait in the cache database (see Core.ChecarEnviarCache, which
''' sends them).
''' </summary>
Public Class Core2

    ''' <summary>
    ''' A cache that is the server's own database holds nothing pending.
    ''' </summary>
    Public Function ChecarCachePendente() As Boolean
        If StringConexaoFactory.GetDefaultStringConnectionCacheTemporario() = StringConexaoFactory.GetDefaultStringConnectionRemoto() Then Return False
        Return ControleFactory(Of Pedido).GetCacheTemporario().BuscarTodos().Count > 0
    End Function

    ''' <summary>
    ''' Set by Enviar when the cached sales all reached the server; the caller resets it after each
    ''' attempt.
    ''' </summary>
    Public Property VendasEnviadas As Boolean

    ''' <summary>
    ''' Sends the cached sales to the server (Core.ChecarEnviarCache): True when none is left in the
    ''' cache.
    ''' </summary>
    Public Function Enviar() As Boolean
        Try
            Call New Core().ChecarEnviarCache()
            VendasEnviadas = Not ChecarCachePendente()
        Catch ex As Exception
            LogException.Main(ex, "", True)
            VendasEnviadas = False
        End Try
        Return VendasEnviadas
    End Function

    ''' The sales log (EnvioPedidoBgWorker): each local sale not yet logged on the server (VendaLog
    ''' off) goes there with its items and payments, under the server's new ID, and is then marked
    ''' VendaLog locally. A local database that is the server's own has nothing to send.
    Public Sub EnviarLog()
        Dim servidor = StringConexaoFactory.GetDefaultStringConnectionRemoto()
        If StringConexaoFactory.GetDefaultStringConnectionLocal() = servidor Then Return
        Dim pedidosLocal = ControleFactory(Of Pedido).GetLocal()
        Dim itensLocal = ControleFactory(Of PedidoItem).GetLocal()
        Dim pagamentosLocal = ControleFactory(Of Pagamento).GetLocal()
        For Each pedido In pedidosLocal.BuscarByWhere("VendaLog = 0 OR VendaLog IS NULL")
            Dim parametro As New Dictionary(Of String, Object) From {{"@PedidoID", pedido.ID}}
            Dim itens = itensLocal.BuscarAlternativo("PedidoID = @PedidoID", parametro)
            Dim pagamentos = pagamentosLocal.BuscarAlternativo("PedidoID = @PedidoID", parametro)
            Dim idServidor = ControleFactory(Of Pedido).GetServer().Inserir(pedido)
            For Each item In itens
                item.PedidoID = idServidor
                ControleFactory(Of PedidoItem).GetServer().Inserir(item)
            Next
            For Each pagamento In pagamentos
                pagamento.PedidoID = idServidor
                ControleFactory(Of Pagamento).GetServer().Inserir(pagamento)
            Next
            pedido.VendaLog = True
            pedidosLocal.Atualizar(pedido)
        Next
    End Sub
End Class
End Namespace
