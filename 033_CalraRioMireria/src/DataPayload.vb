Imports Newtonsoft.Json

''' <summary>
''' Items whose payload is absent are dropped by the controller's filter.
''' </summary>
Public Class DataPayload
    <JsonProperty("icon_type")>
    Public Property iconType As String

End Class
