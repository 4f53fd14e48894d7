Imports Newtonsoft.Json

Partial Public Class MireriaConfig

    ''' <summary>
    ''' Address of the licence-registration service (wsRegistro) used by the program's licence check.
    ''' </summary>
    <JsonProperty>
    Public Shared Property Registro_UrlWebService As String
        Get
            Return My.Settings.Registro_UrlWebService
        End Get
        Set(value As String)
            My.Settings.Registro_UrlWebService = value
        End Set
    End Property

    ''' <summary>
    ''' Address of the help-message service (wsMsgAjuda) read by the help messages.
    ''' </summary>
    <JsonProperty>
    Public Shared Property MensagemAjuda_UrlWebService As String
        Get
            Return My.Settings.MensagemAjuda_UrlWebService
        End Get
        Set(value As String)
            My.Settings.MensagemAjuda_UrlWebService = value
        End Set
    End Property

    ''' <summary>
    ''' Address of the error-report service (wsReportarErros' wsUpdateSoap) where 033's main window
    ''' reports the errors it shows.
    ''' </summary>
    <JsonProperty>
    Public Shared Property ReportarErros_UrlWebService As String
        Get
            Return My.Settings.ReportarErros_UrlWebService
        End Get
        Set(value As String)
            My.Settings.ReportarErros_UrlWebService = value
        End Set
    End Property

    ''' <summary>
    ''' DSN of the error-tracking service (Sentry); empty leaves the reporting off.
    ''' </summary>
    <JsonProperty>
    Public Shared Property Sentry_Dsn As String
        Get
            Return My.Settings.Sentry_Dsn
        End Get
        Set(value As String)
            My.Settings.Sentry_Dsn = value
        End Set
    End Property

End Class
