Imports Newtonsoft.Json

''' <summary>
''' The addresses of the outside servers 033's jobs reach, each applied where 033 first uses its
''' client (as QuadeRix_UrlApi); empty keeps the address the client's code gives.
''' </summary>
Partial Public Class MireriaConfig

    ''' <summary>Base address of the iFood merchant API (012's ServiceController.URL_BASE, its stand-in stubs/IFoodServer).</summary>
    <JsonProperty>
    Public Shared Property IFOOD_UrlApi As String
        Get
            Return My.Settings.IFOOD_UrlApi
        End Get
        Set(value As String)
            My.Settings.IFOOD_UrlApi = value
        End Set
    End Property

    ''' <summary>Base address of the AiqFome API (001's ServiceController.UrlHomologacao / UrlProducao, its stand-in stubs/AiqFomeServer).</summary>
    <JsonProperty>
    Public Shared Property AiqFome_UrlApi As String
        Get
            Return My.Settings.AiqFome_UrlApi
        End Get
        Set(value As String)
            My.Settings.AiqFome_UrlApi = value
        End Set
    End Property

    ''' <summary>Base address of the NorteNex store API (015's ApiController.BaseUrlHomo / BaseUrlProd, its stand-in stubs/NorteNexServer).</summary>
    <JsonProperty>
    Public Shared Property NorteNex_UrlApi As String
        Get
            Return My.Settings.NorteNex_UrlApi
        End Get
        Set(value As String)
            My.Settings.NorteNex_UrlApi = value
        End Set
    End Property

    ''' <summary>Base address of the Pede.ai API (020's ServiceController.UrlHomologacao / UrlProducao, its stand-in stubs/PedeAiServer).</summary>
    <JsonProperty>
    Public Shared Property Pedeai_UrlApi As String
        Get
            Return My.Settings.Pedeai_UrlApi
        End Get
        Set(value As String)
            My.Settings.Pedeai_UrlApi = value
        End Set
    End Property

    ''' <summary>Base address of the Uber Eats API (038's ServiceController.UBER_URL, its stand-in stubs/UberEatsServer).</summary>
    <JsonProperty>
    Public Shared Property UberEats_UrlApi As String
        Get
            Return My.Settings.UberEats_UrlApi
        End Get
        Set(value As String)
            My.Settings.UberEats_UrlApi = value
        End Set
    End Property

    ''' <summary>Base address of the Uber Eats token address (038's ServiceController.LOGIN_URL, the whole address: its stand-in's /oauth/v2/token).</summary>
    <JsonProperty>
    Public Shared Property UberEats_UrlLogin As String
        Get
            Return My.Settings.UberEats_UrlLogin
        End Get
        Set(value As String)
            My.Settings.UberEats_UrlLogin = value
        End Set
    End Property

    ''' <summary>Base address of Google Place Details for the Uber Eats addresses (038's GooglePlaceAPI.BaseUrl).</summary>
    <JsonProperty>
    Public Shared Property UberEats_UrlGooglePlace As String
        Get
            Return My.Settings.UberEats_UrlGooglePlace
        End Get
        Set(value As String)
            My.Settings.UberEats_UrlGooglePlace = value
        End Set
    End Property

    ''' <summary>Base address of the SEFAZ host the NFC-e send dialogs ping (003's Webservice.UrlSefazTeste; empty there too: the state's host).</summary>
    <JsonProperty>
    Public Shared Property NFCe_UrlSefazTeste As String
        Get
            Return My.Settings.NFCe_UrlSefazTeste
        End Get
        Set(value As String)
            My.Settings.NFCe_UrlSefazTeste = value
        End Set
    End Property

    ''' <summary>Base address of the NFC-e addresses' web service (029's Consultar.UrlWebService, its stand-in stubs/ConsultaUrlNfce).</summary>
    <JsonProperty>
    Public Shared Property NFCe_UrlConsultaUrlNfce As String
        Get
            Return My.Settings.NFCe_UrlConsultaUrlNfce
        End Get
        Set(value As String)
            My.Settings.NFCe_UrlConsultaUrlNfce = value
        End Set
    End Property

    ''' <summary>Base address of the XML backup service (039's XmlAzureBackup.AZURE_SERVIDOR, its stand-in stubs/XmlBackupApi).</summary>
    <JsonProperty>
    Public Shared Property XmlBackup_UrlApi As String
        Get
            Return My.Settings.XmlBackup_UrlApi
        End Get
        Set(value As String)
            My.Settings.XmlBackup_UrlApi = value
        End Set
    End Property

    ''' <summary>Address of the back office's health-check service (004's HealthCheck.WsUrl, its stand-in stubs/BackOfficeApi's /monitor/), read by the back-office modes' connectivity check.</summary>
    <JsonProperty>
    Public Shared Property BRIVEVO_UrlMonitor As String
        Get
            Return My.Settings.BRIVEVO_UrlMonitor
        End Get
        Set(value As String)
            My.Settings.BRIVEVO_UrlMonitor = value
        End Set
    End Property

End Class
