' Exposes the application's configuration as shared properties of a partial class, most of which
' read and write one entry of My.Settings each. Some getters and setters also convert the value,
' because the stored type differs from the public type: string to integer, decimal to double, or
' integer to enum. Others supply a default when the stored value is empty, or derive the result
' from several settings. Two getters also write to My.Settings as a side effect. The certificate
' getter records the expiry date of the certificate it returns, and the receipt-mode getter
' replaces an automatic mode with a concrete one. Members marked with JsonProperty are the ones
' flagged for Newtonsoft.Json.
Imports Newtonsoft.Json
Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports System.Xml
Imports System.Xml.Serialization

<Serializable()>
<System.Diagnostics.DebuggerStepThrough()>
Partial Public Class MireriaConfig

    Private Shared thisLock As New Object
    <JsonProperty>
    Public Const ARQUIVO_BD_CACHE As String = "\Cache\cache.mdb"
    <JsonProperty>
    Public Const ARQUIVO_BD_CACHE_TEMPORARIO As String = "\cache_tmp.mdb"
    <JsonProperty>
    Public Const SENHA_BD_CACHE As String = "<cache-db-password>"
    <JsonProperty>
    Private Const ARQUIVO_BD_CACHE_BASE As String = "\Cache\Base\cache.mdb"
    Private Const SENHA_BD_MESAS As String = "<mesas-db-password>"
    Private Shared mVersaoBancoMesas As Integer
    ''' <summary>
    ''' This is built once, when the type is initialized, and starts with a line break. Trim removes
    ''' only the spaces around the joined name, version and suffix text. So if the version is empty,
    ''' the result ends in "Name  - EMPRESA EXEMPLO" with two inner spaces kept.
    ''' </summary>
    Private Shared mMensagemPadraoSistema As String = vbNewLine & "Aplicativo:" & Trim(Informacoes.NomeComercial & " " & Informacoes.Versao & " - EMPRESA EXEMPLO")
    Private Shared mNaoCarregarCache As Boolean
    Private Shared ImpressaoASync As Boolean

    <JsonProperty>
    Public Shared Property NFCe_CSC As String
        Get
            ' Removes the literal text "&#x0;", the XML character reference for NUL, from the
            ' stored value before returning it.
            Return My.Settings.NFCe_CSC.Replace("&#x0;", String.Empty)
        End Get
        Set(value As String)
            ' The value is stored unchanged, but the getter strips the reference on the way out.
            ' So setting "ABC&#x0;" reads back as "ABC".
            My.Settings.NFCe_CSC = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_OrdemCSC As String
        Get
            ' The stored value is an integer, padded here to six digits: 7 becomes "000007" and
            ' 1234567 stays "1234567".
            Return My.Settings.NFCe_OrdemCSC.ToString("000000")
        End Get
        Set(value As String)
            ' CInt parses the text, so "000007" is stored as 7. Text that is not numeric throws
            ' InvalidCastException, and fractional text is rounded by CInt.
            My.Settings.NFCe_OrdemCSC = CInt(value)
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_UF As String
        Get
            Return My.Settings.NFCe_UF
        End Get
        Set(value As String)
            My.Settings.NFCe_UF = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_CNPJ As String
        Get
            Return My.Settings.NFCe_CNPJ
        End Get
        Set(value As String)
            My.Settings.NFCe_CNPJ = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_DiferencaHora As Integer
        Get
            Return My.Settings.NFCe_DiferencaHora
        End Get
        Set(value As Integer)
            My.Settings.NFCe_DiferencaHora = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_Ativado As Boolean
        Get
            Return My.Settings.NFCe_Ativado
        End Get
        Set(value As Boolean)
            My.Settings.NFCe_Ativado = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_PastaCNPJ As String
        Get
            Return My.Settings.NFCe_PastaCNPJ
        End Get
        Set(value As String)
            My.Settings.NFCe_PastaCNPJ = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_TipoEmissao As Integer
        Get
            ' The setting is stored as a string. CInt turns "9" into 9 but throws on an empty or
            ' non-numeric stored value, so this getter can fail after a bad manual edit of the
            ' setting.
            Return CInt(My.Settings.NFCe_TipoEmissao)
        End Get
        Set(value As Integer)
            My.Settings.NFCe_TipoEmissao = CStr(value)
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_DataHoraContigencia As String
        Get
            ' The fallback is not saved. Until the setter is called, each read returns the current
            ' local time, formatted with seconds and a numeric offset such as -03:00.
            If String.IsNullOrEmpty(My.Settings.NFCe_DataHoraContigencia) Then
                Return DateTime.Now.ToString("yyyy-MM-ddTHH:mm:sszzz")
            Else
                Return My.Settings.NFCe_DataHoraContigencia
            End If
        End Get
        Set(value As String)
            My.Settings.NFCe_DataHoraContigencia = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_MotivoContigencia As String
        Get
            ' This default text is also returned without being stored, so an empty setting keeps
            ' reading as this message.
            If String.IsNullOrEmpty(My.Settings.NFCe_MotivoContigencia) Then
                Return "Problemas tecnicos na rede interna"
            Else
                Return My.Settings.NFCe_MotivoContigencia
            End If
        End Get
        Set(value As String)
            My.Settings.NFCe_MotivoContigencia = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_CertificadoArquivo As String
        Get
            Return My.Settings.NFCe_CertificadoArquivo
        End Get
        Set(value As String)
            My.Settings.NFCe_CertificadoArquivo = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_CertificadoSenha As String
        Get
            Return My.Settings.NFCe_CertificadoSenha
        End Get
        Set(value As String)
            My.Settings.NFCe_CertificadoSenha = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_TipoAmbiente As Integer
        Get
            Return My.Settings.NFCe_TipoAmbiente
        End Get
        Set(value As Integer)
            My.Settings.NFCe_TipoAmbiente = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_Impressora As String
        Get
            Return My.Settings.NFCe_Impressora
        End Get
        Set(value As String)
            My.Settings.NFCe_Impressora = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Impressora_SegundaViaDelivery As String
        Get
            Return My.Settings.Impressora_SegundaViaDelivery
        End Get
        Set(value As String)
            My.Settings.Impressora_SegundaViaDelivery = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_Numero As Integer
        Get
            Return My.Settings.NFCe_Numero
        End Get
        Set(value As Integer)
            My.Settings.NFCe_Numero = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_Serie As Integer
        Get
            Return My.Settings.NFCe_Serie
        End Get
        Set(value As Integer)
            My.Settings.NFCe_Serie = value
        End Set
    End Property

    Public Shared Property NFCe_NcmQtdConversoes As Integer
        Get
            ' This member forwards to the setting NCM_QtdConversoes, whose name differs from the
            ' property's name, and it carries no JsonProperty attribute.
            Return My.Settings.NCM_QtdConversoes
        End Get
        Set(value As Integer)
            My.Settings.NCM_QtdConversoes = value
        End Set
    End Property

    Public Shared Property NFCe_CestQtdConversoes As Integer
        Get
            ' The count is stored as text, and an empty value counts as 0. Non-numeric text still
            ' makes CInt throw. The setter writes the number back as text, for example 12 becomes
            ' "12".
            If String.IsNullOrEmpty(My.Settings.CEST_QtdConversoes) Then
                Return 0
            Else
                Return CInt(My.Settings.CEST_QtdConversoes)
            End If
        End Get
        Set(value As Integer)
            My.Settings.CEST_QtdConversoes = CStr(value)
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_Certificado As String
        Get
            Return My.Settings.NFCe_Certificado
        End Get
        Set(value As String)
            My.Settings.NFCe_Certificado = value
        End Set
    End Property

    Public Shared Property NFCe_X509Certificado As X509Certificate2
        Get
            ' This X509Store constructor, with only a location, opens the current user's personal
            ' (My) store. It is used only when the certificate is not the cloud kind.
            Dim store As X509Store = New X509Store(StoreLocation.CurrentUser)
            Try

                'Caso seja utilizado um certificado cloud o metodo de busca muda

                If NFCe_IsCertificateCloud Then
                    ' On the cloud path, both the file and the password must be filled in before
                    ' loading. Each check throws a plain Exception out of the getter, whose
                    ' message names the missing field.
                    If String.IsNullOrEmpty(NFCe_CertificadoArquivo) Then
                        'Caso não tenha arquivo preenchido.
                        Throw New Exception($"Não foi possível capturar dados do certificado: O campo {NameOf(NFCe_CertificadoArquivo)} no XML de configurações não pode ser vazio")
                    End If

                    If String.IsNullOrEmpty(NFCe_CertificadoSenha) Then
                        'Caso não tenha senha preenchida.
                        Throw New Exception($"Não foi possível capturar dados do certificado: O campo {NameOf(NFCe_CertificadoSenha)} no XML de configurações não pode ser vazio")
                    End If


                    ' The certificate comes from the file and password settings rather than from
                    ' the store. Its NotAfter is copied into the expiry setting, so reading this
                    ' property also refreshes NFCe_X509CertificadoValidade.
                    Dim certificado = X509Certificate2Extensions.GetCertificateCurrent(NFCe_CertificadoArquivo, NFCe_CertificadoSenha)

                    My.Settings.NFCe_X509CertificadoValidade = certificado.NotAfter
                    Return certificado
                End If
                ' Read-only access is enough, because the store is only searched, never changed.
                store.Open(OpenFlags.[ReadOnly])
                Dim collection As X509Certificate2Collection = store.Certificates

                ' Sorting by NotAfter in descending order puts the certificate that expires last
                ' first. For example, two certificates with the same subject that expire a year
                ' apart give the later one as validcerts(0).
                Dim seachCollection = From lis As X509Certificate2 In collection Select lis Order By lis.NotAfter Descending
                Dim orderedCollection = New X509Certificate2Collection()
                orderedCollection.AddRange(seachCollection.ToArray())
                ' The search matches the full subject distinguished name held in NFCe_Certificado.
                ' Because validOnly is False, expired or untrusted certificates also match, so the
                ' result can be one that has already expired.
                Dim validcerts = orderedCollection.Find(X509FindType.FindBySubjectDistinguishedName, NFCe_Certificado, False)

                ' When nothing matches, the getter returns Nothing instead of throwing, and the
                ' stored expiry date keeps its previous value.
                If validcerts.Count = 0 Then
                    Return Nothing
                End If
                ' As on the cloud path, reading the certificate records its expiry, so
                ' NFCe_X509CertificadoValidade follows the last certificate this getter returned.
                My.Settings.NFCe_X509CertificadoValidade = validcerts(0).NotAfter
                Return validcerts(0)
            Finally
                ' The store is closed on every exit, including the cloud return and the thrown
                ' exceptions, because the Try covers both lookup paths.
                store.Close()
            End Try
        End Get
        Set(value As X509Certificate2)
            If Not IsNothing(value) Then
                ' Assigning Nothing leaves the stored expiry date as it was, while the certificate
                ' setting itself is set to Nothing.
                My.Settings.NFCe_X509CertificadoValidade = value.NotAfter
            End If
            My.Settings.NFCe_X509Certificado = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_X509CertificadoValidade As Date
        Get
            Return My.Settings.NFCe_X509CertificadoValidade
        End Get
        Set(value As Date)
            My.Settings.NFCe_X509CertificadoValidade = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_PastaBackup As String
        Get
            Return My.Settings.NFCe_PastaBackup
        End Get
        Set(value As String)
            My.Settings.NFCe_PastaBackup = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_CertificadoInstalado As Boolean
        Get
            Return My.Settings.NFCe_CertificadoInstalado
        End Get
        Set(value As Boolean)
            My.Settings.NFCe_CertificadoInstalado = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_TipoEmissaoDANFE As Enuns.NFCe_TipoEmissaoDANFE
        Get
            ' CType from the stored integer does not check it against the enum. A number with no
            ' matching member comes through as an undefined enum value.
            Return CType(My.Settings.NFCe_TipoEmissaoDANFE, Enuns.NFCe_TipoEmissaoDANFE)
        End Get
        Set(value As Enuns.NFCe_TipoEmissaoDANFE)
            My.Settings.NFCe_TipoEmissaoDANFE = CInt(value)
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_ContingenciaAutomatica As Boolean
        Get
            Return My.Settings.NFCe_ContingenciaAutomatica
        End Get
        Set(value As Boolean)
            My.Settings.NFCe_ContingenciaAutomatica = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_AtivarNeverstop As Boolean
        Get
            Return My.Settings.NFCe_AtivarNeverstop
        End Get
        Set(value As Boolean)
            My.Settings.NFCe_AtivarNeverstop = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_TestarConexaoInternet As Boolean
        Get
            Return My.Settings.NFCe_TestarConexaoInternet
        End Get
        Set(value As Boolean)
            My.Settings.NFCe_TestarConexaoInternet = value
        End Set
    End Property

    Public Shared Property NFCe_MensagemCSC As String
        Get
            Return My.Settings.NFCe_MensagemCSC
        End Get
        Set(value As String)
            My.Settings.NFCe_MensagemCSC = value
        End Set
    End Property

    Public Shared Property NFCe_MensagemCNPJ As String
        Get
            Return My.Settings.NFCe_MensagemCNPJ
        End Get
        Set(value As String)
            My.Settings.NFCe_MensagemCNPJ = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_SolicitarCpfCnpj As Boolean
        Get
            ' A threshold of zero switches the request off whatever the stored flag says. With the
            ' value at 0.0 and the flag True, the result is False. With the value at 50 and the
            ' flag True, the result is True.
            Return If(NFCe_SolicitarCpfCnpjValor = 0.0, False, My.Settings.NFCe_SolicitarCpfCnpj)
        End Get
        Set(value As Boolean)
            My.Settings.NFCe_SolicitarCpfCnpj = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_SolicitarCpfCnpjValor As Double
        Get
            ' The setting holds a Decimal that is exposed as a Double. Very small fractions may
            ' not come back exactly the same after a round trip.
            Return CDbl(My.Settings.NFCe_SolicitarCpfCnpjValor)
        End Get
        Set(value As Double)
            ' CDec throws OverflowException for doubles beyond the Decimal range, such as 1E30,
            ' and also for NaN or infinity.
            My.Settings.NFCe_SolicitarCpfCnpjValor = CDec(value)
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_Versao As Enuns.NFCe_Versao
        Get
            ' The getter ignores the stored setting and always reports version 4.00. A value
            ' written through the setter is saved but is never read back here.
            Return Enuns.NFCe_Versao.NFCE_4_00
        End Get
        Set(value As Enuns.NFCe_Versao)
            My.Settings.NFCe_Versao = CInt(value)
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_ContingenciaQuantidadeViasImpressao As Integer
        Get
            ' If reading the setting throws, for example because the entry cannot be read, the
            ' getter falls back to printing one copy.
            Try
                Return My.Settings.NFCe_ContingenciaQuantidadeViasImpressao
            Catch ex As Exception
                Return 1
            End Try
        End Get
        Set(value As Integer)
            My.Settings.NFCe_ContingenciaQuantidadeViasImpressao = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_VersaoSSLTLS As Integer
        Get
            Return My.Settings.NFCe_VersaoSSLTLS
        End Get
        Set(value As Integer)
            My.Settings.NFCe_VersaoSSLTLS = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_VerificarSerieAberturaSistema As Boolean
        Get
            Return My.Settings.NFCe_VerificarSerieAberturaSistema
        End Get
        Set(value As Boolean)
            My.Settings.NFCe_VerificarSerieAberturaSistema = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_UploadXml As Boolean
        Get
            Return My.Settings.NFCe_UploadXml
        End Get
        Set(value As Boolean)
            My.Settings.NFCe_UploadXml = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_UploadXMLPeriodo As String
        Get
            Return My.Settings.NFCe_UploadXMLPeriodo
        End Get
        Set(value As String)
            My.Settings.NFCe_UploadXMLPeriodo = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_DanfeReduzido As Boolean
        Get
            Return My.Settings.NFCe_DanfeReduzido
        End Get
        Set(value As Boolean)
            My.Settings.NFCe_DanfeReduzido = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_MFE_CE_Ativada As Boolean
        Get
            Return My.Settings.NFCe_MFE_CE_Ativada
        End Get
        Set(value As Boolean)
            My.Settings.NFCe_MFE_CE_Ativada = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_GerarICMSDesonerado As Boolean
        Get
            Return My.Settings.NFCe_GerarICMSDesonerado
        End Get
        Set(value As Boolean)
            My.Settings.NFCe_GerarICMSDesonerado = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property CNPJ_Autorizados As String
        Get
            Return My.Settings.CNPJ_Autorizados
        End Get
        Set(value As String)
            My.Settings.CNPJ_Autorizados = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_Imprimir_Bobina_58mm As Boolean
        Get
            Return My.Settings.NFCe_Imprimir_Bobina_58mm
        End Get
        Set(value As Boolean)
            My.Settings.NFCe_Imprimir_Bobina_58mm = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Impressoes_ComprovanteVendaTipoGeracao As Enuns.Impressoes_ComprovanteVendaTipoGeracao
        Get
            ' Resolution happens only while the stored mode is ATENDIMENTO_AUTOMATICO. In that
            ' case the mode is replaced in My.Settings by a concrete one, so later reads take the
            ' Else branch, and later changes to the MEI or NFCe settings are no longer
            ' re-evaluated. Storing ATENDIMENTO_AUTOMATICO again through the setter restarts the
            ' resolution.
            If (My.Settings.Impressoes_ComprovanteVendaTipoGeracao = Enuns.Impressoes_ComprovanteVendaTipoGeracao.ATENDIMENTO_AUTOMATICO) Then
                If (My.Settings.MEI_Ativado) Then
                    ' The action text is matched exactly. Any text other than the two listed
                    ' phrases, including an empty one, maps to IMPRIMIR.
                    Select Case My.Settings.MEI_AcaoPosVenda
                        Case "Nenhuma Ação"
                            My.Settings.Impressoes_ComprovanteVendaTipoGeracao = Enuns.Impressoes_ComprovanteVendaTipoGeracao.NAO_IMPRIMIR
                        Case "Perguntar"
                            My.Settings.Impressoes_ComprovanteVendaTipoGeracao = Enuns.Impressoes_ComprovanteVendaTipoGeracao.VISUALIZAR
                        Case Else
                            My.Settings.Impressoes_ComprovanteVendaTipoGeracao = Enuns.Impressoes_ComprovanteVendaTipoGeracao.IMPRIMIR
                    End Select
                End If


                ' This block runs after the MEI block, so when both are enabled the NFCe result
                ' overwrites the MEI result. For example, MEI set to "Nenhuma Ação" with NFCe
                ' using any DANFE type other than the two listed ends as IMPRIMIR.
                If (My.Settings.NFCe_Ativado) Then
                    Select Case My.Settings.NFCe_TipoEmissaoDANFE
                        Case Enuns.NFCe_TipoEmissaoDANFE.NFCe_TipoEmissao_VESTIBULAR
                            My.Settings.Impressoes_ComprovanteVendaTipoGeracao = Enuns.Impressoes_ComprovanteVendaTipoGeracao.NAO_IMPRIMIR
                        Case Enuns.NFCe_TipoEmissaoDANFE.NFCe_TipoEmissao_MfeCe
                            My.Settings.Impressoes_ComprovanteVendaTipoGeracao = Enuns.Impressoes_ComprovanteVendaTipoGeracao.VISUALIZAR
                        Case Else
                            My.Settings.Impressoes_ComprovanteVendaTipoGeracao = Enuns.Impressoes_ComprovanteVendaTipoGeracao.IMPRIMIR
                    End Select
                End If
                ' This is reached still automatic only when neither MEI nor NFCe is enabled. The
                ' setting is then left as automatic, and each read reports IMPRIMIR.
                If (My.Settings.Impressoes_ComprovanteVendaTipoGeracao = Enuns.Impressoes_ComprovanteVendaTipoGeracao.ATENDIMENTO_AUTOMATICO) Then
                    Return Enuns.Impressoes_ComprovanteVendaTipoGeracao.IMPRIMIR
                End If
                Return CType(My.Settings.Impressoes_ComprovanteVendaTipoGeracao, Enuns.Impressoes_ComprovanteVendaTipoGeracao)
            Else
                Return CType(My.Settings.Impressoes_ComprovanteVendaTipoGeracao, Enuns.Impressoes_ComprovanteVendaTipoGeracao)
            End If

        End Get

        Set(value As Enuns.Impressoes_ComprovanteVendaTipoGeracao)
            ' The enum is stored as its integer value. Writing ATENDIMENTO_AUTOMATICO makes the
            ' next read resolve the mode again from MEI and NFCe.
            My.Settings.Impressoes_ComprovanteVendaTipoGeracao = CInt(value)
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_TimeoutProcessamento As Integer
        Get
            Return My.Settings.NFCe_TimeoutProcessamento
        End Get
        Set(value As Integer)
            My.Settings.NFCe_TimeoutProcessamento = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_CertificadoDiasParaExpirar As Integer
        Get
            Return My.Settings.NFCe_CertificadoDiasParaExpirar
        End Get
        Set(value As Integer)
            My.Settings.NFCe_CertificadoDiasParaExpirar = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_IsCertificateCloud As Boolean
        Get
            Return My.Settings.NFCe_IsCertificateCloud
        End Get
        Set(value As Boolean)
            My.Settings.NFCe_IsCertificateCloud = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_CertificateCloudClientId As String
        Get
            Return My.Settings.NFCe_CertificateCloudClientId
        End Get
        Set(value As String)
            My.Settings.NFCe_CertificateCloudClientId = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_SP As Boolean
        Get
            Return My.Settings.NFCe_SP
        End Get
        Set(value As Boolean)
            My.Settings.NFCe_SP = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property NFCe_CertificateCloudClientSecret As String
        Get
            Return My.Settings.NFCe_CertificateCloudClientSecret
        End Get
        Set(value As String)
            My.Settings.NFCe_CertificateCloudClientSecret = value
        End Set
    End Property

    ''' <summary>
    ''' This setting has no JsonProperty attribute, unlike most of its neighbors.
    ''' </summary>
    Public Shared Property NFCe_TempoEnvioContingencias As Integer
        Get
            Return My.Settings.NFCe_TempoEnvioContingencias
        End Get
        Set(value As Integer)
            My.Settings.NFCe_TempoEnvioContingencias = value
        End Set
    End Property


    ''' <summary>
    ''' There is no setter, so this value depends only on where the running assembly is located.
    ''' </summary>
    <JsonProperty>
    Public Shared ReadOnly Property TEF_PGWifi_PastaLog As String
        Get
            ' CodeBase is a file URI. Converting it through Uri and taking the directory of that
            ' local path yields the folder holding the executing assembly (the directory of the
            ' URI itself is no URI off Windows). This property cannot be set.
            Return Path.GetDirectoryName(New Uri(System.Reflection.Assembly.GetExecutingAssembly().CodeBase).LocalPath)
        End Get
    End Property

    <JsonProperty>
    Public Shared Property TEF_PGWifi_PortaBase As String
        Get
            Return My.Settings.PGWifi_PortaBase
        End Get
        Set(value As String)
            My.Settings.PGWifi_PortaBase = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property TEF_PGWifi_QuantidadeTerminais As Integer
        Get
            ' The terminal count is stored as text, so an empty or non-numeric setting makes CInt
            ' throw. The setter stores 4 as "4".
            Return CInt(My.Settings.PGWifi_QuantidadeTerminais)
        End Get
        Set(value As Integer)
            My.Settings.PGWifi_QuantidadeTerminais = CStr(value)
        End Set
    End Property

    <JsonProperty>
    Public Shared Property TEF_PGWifi_ImprimirFechamento As Boolean
        Get
            Return My.Settings.PGWifi_ImprimirFechamento
        End Get
        Set(value As Boolean)
            My.Settings.PGWifi_ImprimirFechamento = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property PGWifi_ListaTerminaisAtivos As String
        Get
            Return My.Settings.PGWifi_ListaTerminaisAtivos
        End Get
        Set(value As String)
            My.Settings.PGWifi_ListaTerminaisAtivos = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property TEF_PGWifi_TipoDispositivo As Enuns.TEF_POSWIFI_TIPO
        Get
            ' As with the DANFE type, the stored integer is cast without checking, so any integer
            ' gives an enum value even when no member has that value.
            Return CType(My.Settings.PGWifi_TipoDispositivo, Enuns.TEF_POSWIFI_TIPO)
        End Get
        Set(value As Enuns.TEF_POSWIFI_TIPO)
            My.Settings.PGWifi_TipoDispositivo = CInt(value)
        End Set
    End Property

    <JsonProperty>
    Public Shared Property TEF_PGWifi_CapacidadesDaAutomacao As Integer
        Get
            ' The integer is passed through unchanged in both directions. Any meaning of its value
            ' is decided by whoever reads it.
            Return My.Settings.PGWifi_CapacidadesDaAutomacao
        End Get
        Set(value As Integer)
            My.Settings.PGWifi_CapacidadesDaAutomacao = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Email_Endereco As String
        Get
            ' The address is stored as given, with no format check in either direction.
            Return My.Settings.Email_Endereco
        End Get
        Set(value As String)
            My.Settings.Email_Endereco = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Email_EnderecoServidor As String
        Get
            Return My.Settings.Email_EnderecoServidor
        End Get
        Set(value As String)
            My.Settings.Email_EnderecoServidor = value
        End Set
    End Property

End Class
