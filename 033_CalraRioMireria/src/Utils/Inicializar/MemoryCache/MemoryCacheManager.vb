' Serves a per-type list of T from MemoryCaching.CachingProvider, loading it from the local store
' through ControleFactory when nothing usable is cached, and lets single items be appended to that
' cached list.
Imports Mireria.DataManager

Namespace Utils.Inicializar.MemoryCache
    Public Class MemoryCacheManager(Of T As Class)
        Public Shared Function GetItem() As List(Of T)
            Dim lt As List(Of T) = MemoryCaching.CachingProvider(Of T).GetItem()
            ' When nothing is cached, the list is loaded from the local store and cached.
            If lt Is Nothing Then
                lt = DataManager.Util.ControleFactory(Of T).GetLocal().BuscarTodos
                MemoryCaching.CachingProvider(Of T).AddItem(lt)
                Return lt
            ElseIf lt.Count = 0 Then
                ' An empty cached list is not replaced, so each such call reads the local store
                ' again.
                Return DataManager.Util.ControleFactory(Of T).GetLocal().BuscarTodos
            Else
                Return lt
            End If
        End Function

        Public Shared Function AddItem(ByVal mItem As T) As Boolean
            Dim lt As List(Of T) = MemoryCaching.CachingProvider(Of T).GetItem()
            ' With no cached list, a new one holding only mItem is stored.
            If lt Is Nothing Then lt = New List(Of T)
            lt.Add(mItem)
            MemoryCaching.CachingProvider(Of T).AddItem(lt)
            ' The result is True on every path.
            Return True
        End Function
    End Class
End Namespace
