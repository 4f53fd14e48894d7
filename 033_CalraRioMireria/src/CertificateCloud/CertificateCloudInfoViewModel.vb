' Resolves the company's NFC-e signing certificate, first through the cloud certificate service
' and, when that path fails, from the certificate stored on the company record. In the cloud path,
' each step that yields no usable certificate throws, so control drops into the first Catch and on
' to the stored-file fallback. Both sources are loaded through GetCertificateCurrent, which
' accepts either a file path or Base64 content. Nothing is returned when there is no company or no
' stored file, or when the fallback itself throws. A stored file that fails to load still returns
' the model, with CertificadoX509 left Nothing.
Namespace CertificateCloud
Public Class CertificateCloudInfoController
    ''' <summary>
    ''' The same mInfo instance carries into the fallback, so fields set before a cloud-path
    ''' failure, such as CertificateInfo, stay in the returned model.
    ''' </summary>
    Public Shared Function GetCertificateCorrect(mEmpresa As Global.Mireria.DataManager.Modelo.Empresa) As CertificateCloudInfoViewModel
        Dim mInfo As New CertificateCloudInfoViewModel
        Try

            Dim certConfig As New AlsaRex.Models.CertificateConfigurationsModel
            Dim empresaConfig As New AlsaRex.Models.EmpresaConfigurationsModel
            ' The service credentials come from application configuration, while CNPJ and trade
            ' name come from the company record.
            empresaConfig.MerchantId = Global.Mireria.Configuracao.MireriaConfig.NFCe_CertificateCloudClientId
            empresaConfig.MerchantSecret = Global.Mireria.Configuracao.MireriaConfig.NFCe_CertificateCloudClientSecret
            certConfig.EmpresaConfigurations = empresaConfig
            ' When mEmpresa is Nothing, this dereference throws, and the first Catch leads to the
            ' fallback, which returns Nothing.
            certConfig.EmpresaConfigurations.CNPJ = mEmpresa.CNPJ
            certConfig.EmpresaConfigurations.NomeEmpresa = mEmpresa.NomeFantasia

            ' A configured value that doesn't parse as a date leaves the default value.
            Dim CertificateCloudValidaty As DateTime
            DateTime.TryParse(CStr(Global.Mireria.Configuracao.MireriaConfig.NFCe_X509CertificadoValidade), CertificateCloudValidaty)

            ' GetCertInfo can itself fall back to the stored certificate when the download throws,
            ' so cloudCert may already hold the company's own file here.
            Dim cloudCert As AlsaRex.Models.CertificateInfoModel = GetCertInfo(certConfig, mEmpresa)
            'caso seja nulo, elemos disparamos erro para entrar no blco Catch
            If cloudCert Is Nothing Then
                Throw New Exception("Não foi possível capturar o certificado da nuvem.")
            End If
            ' Only a missing file is rejected here; an empty string passes and is turned into
            ' Nothing later by GetCertificateCurrent.
            If IsNothing(cloudCert.FileBase64) Then
                Throw New Exception("Capturamos o certificado da nuvem, porém o arquivo está vazio.")
            End If
            mInfo.CertificateInfo = cloudCert
            mInfo.CertificadoArquivoBase64 = cloudCert.FileBase64
            mInfo.CertificadoSenha = cloudCert.PasswordDecrypted

            Dim cert As Security.Cryptography.X509Certificates.X509Certificate2
            cert = GetCertificateCurrent(mInfo.CertificadoArquivoBase64, mInfo.CertificadoSenha)
            ' A file that won't load (bad Base64 or wrong password) clears the Base64 and throws,
            ' so the stored-file fallback is tried.
            If IsNothing(cert) Then
                mInfo.CertificadoArquivoBase64 = Nothing
                Throw New Exception("Não foi possível carregar o certificado da nuvem.")
            End If
            mInfo.CertificadoX509 = cert
            If Not IsNothing(cert) Then
                mInfo.CertificadoSubject = cert.Subject
                ' The expiry is parsed from the loaded certificate's locale-formatted date string,
                ' not taken from the configured validity read above.
                mInfo.CertificateCloudValidaty = Date.Parse(cert.GetExpirationDateString)
            End If
            Return mInfo

        Catch ex As Exception
            LogException.Main(ex, "", True)
        End Try
        Try
            If mEmpresa Is Nothing Then
                Return Nothing
            End If
            If IsNothing(mEmpresa.CertificadoDigital_Arquivo) Then
                'não há certificado fixo e nem da núvem
                Return Nothing
            End If
            'Took from Local file
            mInfo.CertificadoArquivoBase64 = mEmpresa.CertificadoDigital_Arquivo
            mInfo.CertificadoSenha = mEmpresa.CertificadoDigital_Senha

            Dim cert As Security.Cryptography.X509Certificates.X509Certificate2
            cert = GetCertificateCurrent(mInfo.CertificadoArquivoBase64, mInfo.CertificadoSenha)
            ' Unlike the cloud path, a load failure here does not throw; the model is returned
            ' with its Base64 cleared and no X509.
            If IsNothing(cert) Then
                mInfo.CertificadoArquivoBase64 = Nothing
            End If
            mInfo.CertificadoX509 = cert
            If Not IsNothing(cert) Then
                mInfo.CertificadoSubject = cert.Subject
                mInfo.CertificateCloudValidaty = Date.Parse(cert.GetExpirationDateString)
            End If

            Return mInfo
        Catch ex As Exception
            LogException.Main(ex, "", True)
        End Try

        Return Nothing
    End Function


    Private Shared Function GetCertInfo(certConfig As AlsaRex.Models.CertificateConfigurationsModel, mEmpresa As Global.Mireria.DataManager.Modelo.Empresa) As AlsaRex.Models.CertificateInfoModel

        Dim E As Boolean

        ' File.Exists returns False for Nothing or an empty path, so with no path set the service
        ' branch is taken.
        E = IO.File.Exists(certConfig.CertificateBase64)
        ' se certConfig For um arquivo, então este foi um certificado passado por Parâmetro.
        Dim cloudCert As New AlsaRex.Models.CertificateInfoModel
        Dim cert As Security.Cryptography.X509Certificates.X509Certificate2
        If E Then
            If Not IsNothing(certConfig.CertificateBase64) Then
                ' In the file branch, the password comes from the company record, not from the
                ' cloud configuration.
                cert = GetCertificateCurrent(certConfig.CertificateBase64, mEmpresa.CertificadoDigital_Senha)
                cloudCert.FileBase64 = CStr(GetCertificateCurrentBase64(certConfig.CertificateBase64))
                If Not IsNothing(cert) Then
                    cloudCert.CreatedDate = CDate(cert.GetEffectiveDateString)
                    cloudCert.ValidityDate = CDate(cert.GetExpirationDateString)
                    ' Reset releases the certificate's resources once its dates have been copied.
                    cert.Reset()
                End If
            End If
            cloudCert.CNPJ = mEmpresa.CNPJ
            cloudCert.MerchantId = mEmpresa.CertificadoDigital_ID
            cloudCert.MerchantSecret = mEmpresa.CertificadoDigital_Secret
            cloudCert.PasswordDecrypted = mEmpresa.CertificadoDigital_Senha
            Return cloudCert
        Else
            Try
                Dim certService As New AlsaRex.Services.CertificateService(certConfig)
                ' If the download throws, the error is logged and execution falls through to the
                ' stored-certificate block; if it returns Nothing, that Nothing is returned and
                ' the caller throws.
                cloudCert = certService.DownloadGetInfo
                Return cloudCert
            Catch ex As Exception
                LogException.Main(ex, "", True)
            End Try
            If Not IsNothing(mEmpresa) Then
                If Not IsNothing(mEmpresa.CertificadoDigital_Arquivo) Then
                    cert = GetCertificateCurrent(mEmpresa.CertificadoDigital_Arquivo, mEmpresa.CertificadoDigital_Senha)
                    ' After a failed download, cloudCert is still the empty instance created
                    ' above, so here it is filled entirely from the company record.
                    cloudCert.FileBase64 = CStr(GetCertificateCurrentBase64(mEmpresa.CertificadoDigital_Arquivo))
                    If Not IsNothing(cert) Then
                        cloudCert.CreatedDate = CDate(cert.GetEffectiveDateString)
                        cloudCert.ValidityDate = CDate(cert.GetExpirationDateString)
                        cert.Reset()
                    End If
                End If
                cloudCert.CNPJ = mEmpresa.CNPJ
                cloudCert.MerchantId = mEmpresa.CertificadoDigital_ID
                cloudCert.MerchantSecret = mEmpresa.CertificadoDigital_Secret
                cloudCert.PasswordDecrypted = mEmpresa.CertificadoDigital_Senha
                Return cloudCert
            Else
                'não há certificado fixo e nem da núvem
                Return Nothing
            End If
        End If

    End Function
    ''' <summary>
    ''' Check if the Certificate fileString is a base64 of the certificate or the path for the file
    ''' </summary>
    Public Shared Function GetCertificateCurrentBase64(fileString As String)
        If String.IsNullOrEmpty(fileString) Then
            Return "" '/// Anorsomente para controle da Tela, não tem outra intenção ///
        End If
        ' A string naming an existing file is read and encoded; any other string is assumed to be
        ' Base64 already and returned unchanged.
        If IO.File.Exists(fileString) Then
            Dim arq As Byte() = IO.File.ReadAllBytes(fileString)
            Return Convert.ToBase64String(arq)
        Else
            Return fileString
        End If
    End Function
    ''' <summary>
    ''' Check if the Certificate fileString is a base64 of the certificate or the path for the file
    ''' </summary>
    Public Shared Function GetCertificateCurrent(fileString As String, certificatePassword As String) As Security.Cryptography.X509Certificates.X509Certificate2
        Try
            ' A file and a password are both required, so a certificate with an empty password
            ' yields Nothing, and GetCertificateCorrect then moves on to the stored file.
            If String.IsNullOrEmpty(fileString) Or String.IsNullOrEmpty(certificatePassword) Then
                Return Nothing
            End If
            Dim base64 = GetCertificateCurrentBase64(fileString)
            ' Text that is neither an existing path nor valid Base64 makes FromBase64String throw,
            ' which is logged and returns Nothing.
            Dim arq As Byte() = Convert.FromBase64String(CStr(base64))
            Dim cert As New Security.Cryptography.X509Certificates.X509Certificate2(arq, certificatePassword)
            Return cert
        Catch ex As Exception
            LogException.Main(ex, "", True)
            Return Nothing
        End Try
    End Function

End Class


''' <summary>
''' Fields are Friend, so the model is filled and read only within this assembly, mostly by
''' GetCertificateCorrect.
''' </summary>
Public Class CertificateCloudInfoViewModel

    Friend CertificadoSubject As String
    ' ''' <summary>
    ' ''' Arquivo (Base64) do certificado
    ' ''' </summary>
    Friend CertificadoArquivoBase64 As String
    ' ''' <summary>
    ' ''' Senha para acessar o conteudo do certificado
    ' ''' </summary>
    Friend CertificadoSenha As String
    ''' <summary>
    ''' Propriedade para validar o arquivo/senha - Carrega a classe do X509Certificate2 para validação
    ''' </summary>
    Friend CertificadoX509 As Security.Cryptography.X509Certificates.X509Certificate2

    ''' <summary>
    ''' Holds the loaded certificate's expiration in both the cloud and stored-file paths.
    ''' </summary>
    Friend CertificateCloudValidaty As Date

    ''' <summary>
    ''' Set only in the cloud path, after GetCertInfo has returned a model with a file.
    ''' </summary>
    Friend CertificateInfo As AlsaRex.Models.CertificateInfoModel

End Class

End Namespace
