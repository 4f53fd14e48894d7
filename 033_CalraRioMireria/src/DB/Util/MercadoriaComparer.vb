Imports Mireria.DataManager.Modelo

Namespace DB.Util
''' <summary>
''' Two products are the same product when their IDs match (CacheUtil.CadastrarNovasMercadorias
''' keeps the server's products the local database lacks).
''' </summary>
Public Class MercadoriaComparer
    Implements IEqualityComparer(Of Mercadoria)

    Public Overloads Function Equals(x As Mercadoria, y As Mercadoria) As Boolean Implements IEqualityComparer(Of Mercadoria).Equals
        If x Is Nothing OrElse y Is Nothing Then Return x Is y
        Return x.ID = y.ID
    End Function

    Public Overloads Function GetHashCode(obj As Mercadoria) As Integer Implements IEqualityComparer(Of Mercadoria).GetHashCode
        Return obj.ID.GetHashCode()
    End Function
End Class
End Namespace
