Namespace Global.NFeManager.API.v1.Models

    ''' <summary>
    ''' Configuração que o NFeController e o WebServiceController leem para montar, assinar e
    ''' transmitir as requisições à SEFAZ.
    ''' </summary>
    Public Class NFeConfigModel

        ''' <summary>Sigla da UF do emitente (ex.: "RS"); escolhe os endereços dos serviços.</summary>
        Public Property UF As String = ""

        ''' <summary>Código IBGE da UF (cabeçalho nfeCabecMsg), tirado de UF.</summary>
        Public ReadOnly Property cUF As String
            Get
                Return Controllers.XmlController.getcUF(UF)
            End Get
        End Property

        ''' <summary>1 = produção, 2 = homologação.</summary>
        Public Property tpAmb As String

        Public Property Certificado As Object
        Public Property CertificadoTipo As Controllers.CertificadoController.CERTIFICADO_TYPE
        Public Property CertificadoSenha As String = ""

        ''' <summary>Pasta onde cada requisição e resposta fica gravada.</summary>
        Public Property PathFolderTemp As String = ""

        ''' <summary>Tempo de espera dos serviços, cada unidade vale 10 s (10 = 100 s); 0 ou negativo vale 10.</summary>
        Public Property WSReceiveTimeout As Integer
        Public Property WSSecurityProtocolType As Controllers.WebServiceController.WSSecurityProtocolType

        Public Property WSProxyEnable As Boolean
        Public Property WSProxyAddress As String = ""
        Public Property WSProxyPort As String = ""
        Public Property WSProxyBypassOnLocal As Boolean
        Public Property WSProxyUseDefaultWeb As Boolean
        Public Property WSProxyUser As String = ""
        Public Property WSProxyPassword As String = ""

    End Class

End Namespace
