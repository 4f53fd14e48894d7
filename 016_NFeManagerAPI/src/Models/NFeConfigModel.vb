Namespace Models
    ''' <summary>
    ''' Settings that NFeController and WebServiceController read for every SEFAZ call: state, environment
    ''' (tpAmb "1" production, "2" homologation), certificate, timeout, TLS protocol, proxy and the folder for the
    ''' request/response copies. The remaining fields are carried for the callers (019) that fill them.
    ''' </summary>
    Public Class NFeConfigModel
        Public Property UF As String = ""
        Public Property cUF As String = ""
        Public Property tpAmb As String = ""
        Public Property CNPJ As String = ""

        Public Property Certificado As Object
        Public Property CertificadoTipo As Controllers.CertificadoController.CERTIFICADO_TYPE = Controllers.CertificadoController.CERTIFICADO_TYPE.SubjectName
        Public Property CertificadoSenha As String = ""

        Public Property PathFolderTemp As String = ""
        Public Property PastaInput As String = ""
        Public Property PastaOutput As String = ""
        Public Property CearaWebServicesSVRS As Boolean
        Public Property MFE As Boolean

        Public Property WSReceiveTimeout As Integer
        Public Property WSSecurityProtocolType As Controllers.WebServiceController.WSSecurityProtocolType = Controllers.WebServiceController.WSSecurityProtocolType.DefaultApp

        Public Property WSProxyEnable As Boolean
        Public Property WSProxyAddress As String = ""
        Public Property WSProxyPort As String = ""
        Public Property WSProxyBypassOnLocal As Boolean
        Public Property WSProxyUseDefaultWeb As Boolean
        Public Property WSProxyUser As String = ""
        Public Property WSProxyPassword As String = ""
    End Class
End Namespace
