Imports Newtonsoft.Json

Partial Public Class MireriaConfig

    ''' <summary>
    ''' Base address of the QuadeRix API that 033's delivery manager calls; empty keeps the
    ''' client's own sandbox and production addresses.
    ''' </summary>
    <JsonProperty>
    Public Shared Property QuadeRix_UrlApi As String
        Get
            Return My.Settings.QuadeRix_UrlApi
        End Get
        Set(value As String)
            My.Settings.QuadeRix_UrlApi = value
        End Set
    End Property

End Class
