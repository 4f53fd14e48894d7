Imports Newtonsoft.Json

Partial Public Class MireriaConfig

    ''' <summary>
    ''' Address of the postal-code lookup service (wsCorreios) that 033's client register and
    ''' delivery address call.
    ''' </summary>
    <JsonProperty>
    Public Shared Property CorreiosCep_UrlWebService As String
        Get
            Return My.Settings.CorreiosCep_UrlWebService
        End Get
        Set(value As String)
            My.Settings.CorreiosCep_UrlWebService = value
        End Set
    End Property

End Class
