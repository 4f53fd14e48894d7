Imports Newtonsoft.Json

Partial Public Class MireriaConfig

    ''' <summary>
    ''' Address of the remote-access program that 033's Permitir Acesso Remoto (F11,
    ''' Util.AcessoRemoto) downloads to the desktop and starts.
    ''' </summary>
    <JsonProperty>
    Public Shared Property AcessoRemoto_UrlDownload As String
        Get
            Return My.Settings.AcessoRemoto_UrlDownload
        End Get
        Set(value As String)
            My.Settings.AcessoRemoto_UrlDownload = value
        End Set
    End Property

End Class
