Imports Newtonsoft.Json

''' <summary>
''' Root of the notifications list response; only the "notifications" array is mapped.
''' </summary>
Public Class ContentDto

    <JsonProperty("notifications")>
    Public Property Notifications As NotificationDto()

End Class
