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

End Class
End Namespace
