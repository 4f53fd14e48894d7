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

End Class
End Namespace
