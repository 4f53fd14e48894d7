Imports Newtonsoft.Json

Public Class NotificationDto

    Public Property id As String
    Public Property headings As Headings
    Public Property contents As Contents
    Public Property priority As Int16
    <JsonProperty("data")>
    Public Property dataPayload As DataPayload
    <JsonProperty("included_segments")>
    Public Property IncludedSegments As String()
    <JsonProperty("send_after")>
    Public Property SendAfter As Integer
    ''' <summary>
    ''' SendAfter holds Unix seconds shown in local time; e.g. 0 is 01/01/1970 às 00:00 UTC before
    ''' conversion.
    ''' </summary>
    Public ReadOnly Property DiplayTime As String
        Get
            Dim dateTimeInterval As New DateTime(1970, 1, 1, 0, 0, 0, 0, DateTimeKind.Utc)
            dateTimeInterval = dateTimeInterval.AddSeconds(Me.SendAfter).ToLocalTime()
            Return String.Format("{0} às {1}", dateTimeInterval.ToString("dd/MM/yyyy"), dateTimeInterval.ToString("HH:mm"))
        End Get
    End Property
    ''' <summary>
    ''' Null while the notification has not completed; the controller skips such items.
    ''' </summary>
    <JsonProperty("completed_at")>
    Public Property CompletedAt As Nullable(Of Integer)
End Class
