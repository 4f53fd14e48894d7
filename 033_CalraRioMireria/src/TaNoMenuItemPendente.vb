''' <summary>
''' Plain record of a pending item: guid, table, timestamp text and requester.
''' </summary>
Public Class TaNoMenuItemPendente
    Public Property GuidItem As String
    Public Property Mesa As String
    Public Property DataHora As String
    Public Property Solicitante As String

End Class
