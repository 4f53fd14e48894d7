Imports Newtonsoft.Json

Partial Public Class MireriaConfig

    ''' <summary>
    ''' Address of the push-notification REST service (its notifications list) that 033's
    ''' OneSignalController reads for the alerts badge (AlertaManager.GetBadgeCount).
    ''' </summary>
    <JsonProperty>
    Public Shared Property OneSignal_UrlApi As String
        Get
            Return My.Settings.OneSignal_UrlApi
        End Get
        Set(value As String)
            My.Settings.OneSignal_UrlApi = value
        End Set
    End Property

End Class
