/*
 * Talks to a remote certificate service over HTTP. GetInfo, Upload and Download all authenticate
 * with Basic credentials built from the company's MerchantId and MerchantSecret. The constructor
 * keeps the configuration bundle and its company settings, and every instance call then reads
 * them. Download fetches the stored certificate record. DownloadGetInfo maps that record to a
 * CertificateInfoModel, and DownloadGetFileSaveLocation writes it to disk as a PFX file; both
 * decrypt the stored password using MerchantId as the key. The two static helpers read validity
 * dates from a local PFX file.
 */
using AlsaRex.Utils;
using AlsaRex.Views;
using AlsaRex.Models;
using Newtonsoft.Json;
using RestSharp;
using System;
using System.Net;
using System.Security.Cryptography.X509Certificates;

namespace AlsaRex.Services
{
    public class CertificateService
    {
        /// <summary>
        /// The constructor's argument replaces this initial instance.
        /// </summary>
        private Models.CertificateConfigurationsModel _certificatesConfigurations = new Models.CertificateConfigurationsModel();
        private Models.EmpresaConfigurationsModel _empresaConfigurations = new Models.EmpresaConfigurationsModel();
        /// <summary>
        /// Only Download assigns this, keeping the last record it deserialized.
        /// </summary>
        private DownloadedCertificate _downloadedCertificate = new DownloadedCertificate();

        /// <summary>
        /// Because this is static, changing it redirects every instance, and each request builds a
        /// new RestClient from its current value.
        /// </summary>
        public static string WEBSERVICE_URL { get; set; } = "https://certificate-services.example/api";

        /// <summary>
        /// Carrega as configurações de Empresa e do Certificado
        /// </summary>
        public CertificateService(Models.CertificateConfigurationsModel certificatesConfigurations)
        {
            _certificatesConfigurations = certificatesConfigurations;
            // A null argument throws a NullReferenceException here, before any request is made.
            _empresaConfigurations = _certificatesConfigurations.EmpresaConfigurations;
        }

        /// <summary>
        /// Abre o Form de Envio do Certificado e retorna as informações do mesmo
        /// </summary>
        /// <returns>CertificateInfoModel</returns>
        public AlsaRex.Models.CertificateInfoModel OpenFormUpLoadCertificateGetInfo()
        {
            // ShowDialog blocks until the upload form closes, so the form's CertificateInfo is
            // read only after the user is done with it.
            var frm = new AlsaRex.Views.FrmUpload(_certificatesConfigurations);
            frm.ShowDialog();
            return frm.CertificateInfo;
        }

        /// <summary>
        /// Faz Download do Certificado da Empresa salva na Cloud e retorna a Localização
        /// </summary>
        /// <returns>string</returns>
        public string DownloadGetFileSaveLocation()
        {
            // Download throws for authentication, permission, bad-request and unhandled statuses.
            // It returns null for a 204 or a null body, and that null is passed on here.
            var certificateInfo = Download();
            if (certificateInfo == null)
            {
                return null;
            }
            var fileSaveLocation = _certificatesConfigurations.CertificateSaveLocation;

            var pass = certificateInfo.certificate_secret;
            // The secret is decrypted with MerchantId as the key. A null or empty secret yields an
            // empty string instead of throwing, because DecryptText is a static extension that
            // checks for that case.
            pass = pass.DecryptText(key: _empresaConfigurations.MerchantId);
            // Base64ToFile rebuilds the PFX with the decrypted password and returns the same path
            // it wrote to.
            fileSaveLocation = FileConvert.Base64ToFile(certificateInfo.certificate_file, pass, fileSaveLocation);

            return fileSaveLocation;
        }

        /// <summary>
        /// Faz Download e retorna as informações do Certificado da Empresa salva na Cloud
        /// </summary>
        /// <returns>CertificateInfoModel</returns>
        public AlsaRex.Models.CertificateInfoModel DownloadGetInfo()
        {
            try
            {
                var certificateInfo = Download();
                if (certificateInfo == null)
                {
                    return null;
                }

                // The dates come straight from the service record, not from the certificate file,
                // and the password is decrypted the same way as in DownloadGetFileSaveLocation.
                return new AlsaRex.Models.CertificateInfoModel()
                {
                    CreatedDate = certificateInfo.certificate_starton,
                    ValidityDate = certificateInfo.certificate_expireson,
                    FileBase64 = certificateInfo.certificate_file,
                    PasswordDecrypted = certificateInfo.certificate_secret.DecryptText(key: _empresaConfigurations.MerchantId),
                    MerchantId = _empresaConfigurations.MerchantId,
                    MerchantSecret = _empresaConfigurations.MerchantSecret,
                    CNPJ = certificateInfo.cnpj

                };
            }
            catch (Exception ex)
            {
                // Rewrapping keeps only the message, so callers lose the original exception type
                // and stack trace.
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Faz uma request para repositório com os dados do certificado
        /// </summary>
        /// <returns>DownloadedCertificate</returns>
        internal DownloadedCertificate GetInfo()
        {
            if (_certificatesConfigurations == null)
            {
                throw new Exception("Empresa ainda não foi configurada");
            }

            var client = new RestSharp.RestClient(WEBSERVICE_URL);

            var request = new RestSharp.RestRequest("/certificate/info", Method.GET);

            // This uses the same Basic token as Upload and Download, so wrong credentials show up
            // as the 401 message below.
            request.AddHeader("Authorization", "Basic " + _empresaConfigurations.GetEncodedToBase64);

            IRestResponse response = client.Execute(request);

            switch (response.StatusCode)
            {
                case System.Net.HttpStatusCode.OK:

                    // Null content on a 200 is treated like a 204 No Content and yields null.
                    if (response.Content == null)
                    {
                        return null;

                    }
                    else
                    {
                        return JsonConvert.DeserializeObject<DownloadedCertificate>(response.Content);
                    }

                case System.Net.HttpStatusCode.NoContent: return null;
                case System.Net.HttpStatusCode.Unauthorized: throw new Exception("Falha na autenticação, verifique o Client ID e Client Secret e tente novamente!");
                case System.Net.HttpStatusCode.Forbidden: throw new Exception("Acesso Negado! Entre em contato com o suporte");
                // The raw body becomes the exception message with every backslash removed, so a
                // body of {\"msg\":\"x\"} reads {"msg":"x"}.
                case System.Net.HttpStatusCode.BadRequest: throw new Exception(response.Content.Replace(@"\", ""));
                default:
                    // For any other status, a transport error reported by RestSharp is thrown;
                    // otherwise the method returns null, whereas Download throws in this case.
                    if (response.ErrorMessage != null)
                    {
                        throw new Exception(response.ErrorMessage);
                    }
                    return null;
            }
        }

        /// <summary>
        /// Faz request para o repositório de certificado enviar o certificado em base64 e a senha do mesmo
        /// </summary>
        internal bool Upload(string certificateBase64, string password)
        {
            if (_certificatesConfigurations == null)
            {
                throw new Exception("Empresa ainda não foi configurada");
            }

            var client = new RestSharp.RestClient(WEBSERVICE_URL);

            var request = new RestSharp.RestRequest("/certificate", Method.POST);

            var obj = new
            {
                certificatetobase64 = certificateBase64,
                certificatepassword = password
            };

            request.AddJsonBody(obj);
            request.AddHeader("accept", "application/json");
            request.AddHeader("Authorization", "Basic " + _empresaConfigurations.GetEncodedToBase64);

            client.Timeout = -1;

            IRestResponse response = client.Execute(request);

            switch (response.StatusCode)
            {
                // Both 201 and 204 count as success. Other statuses with no transport error return
                // false instead of throwing.
                case HttpStatusCode.Created: return true;
                case HttpStatusCode.NoContent: return true;
                case HttpStatusCode.Unauthorized: throw new Exception("Falha na autenticação, verifique o Client ID e Client Secret e tente novamente!");
                case HttpStatusCode.Forbidden: throw new Exception("Acesso Negado! Entre em contato com o suporte");
                case HttpStatusCode.BadRequest: throw new Exception(response.Content.Replace(@"\", ""));
                default:
                    if (response.ErrorMessage != null)
                    {
                        throw new Exception(response.ErrorMessage);
                    }
                    return false;
            }
        }

        /// <summary>
        /// Retorna data de validade do certificado
        /// </summary>
        internal static DateTime GetDueDateCertificate(string fileCertificateWeb, string passwordCertificate)
        {
            // File.Exists is false for a null, empty or missing path, so a path that simply
            // doesn't exist gets this same message.
            if (!System.IO.File.Exists(fileCertificateWeb))
            {
                throw new Exception("Parametro [fileCertificateWeb] está nulo");
            }

            var storeflags = System.Security.Cryptography.X509Certificates.X509KeyStorageFlags.Exportable;
            // Loading the file checks the password, so a wrong password or a non-PFX file throws
            // from this constructor.
            var cert = new System.Security.Cryptography.X509Certificates.X509Certificate2(fileCertificateWeb, passwordCertificate, storeflags);
            // GetExpirationDateString formats the local-time NotAfter with the current culture,
            // and DateTime.Parse reads it back with that same culture, so the result is in local
            // time.
            return System.DateTime.Parse(cert.GetExpirationDateString());
        }

        /// <summary>
        /// Retorna data de criação do certificado
        /// </summary>
        internal static DateTime GetCreateDateCertificate(string fileCertificateWeb, string passwordCertificate)
        {
            if (!System.IO.File.Exists(fileCertificateWeb))
            {
                throw new Exception("Parametro [fileCertificateWeb] está nulo");
            }

            var storeflags = System.Security.Cryptography.X509Certificates.X509KeyStorageFlags.Exportable;
            var cert = new System.Security.Cryptography.X509Certificates.X509Certificate2(fileCertificateWeb, passwordCertificate, storeflags);
            // This is the same round trip as GetDueDateCertificate, applied to the certificate's
            // local-time NotBefore.
            return System.DateTime.Parse(cert.GetEffectiveDateString());
        }

        private DownloadedCertificate Download()
        {
            try
            {
                // ServicePointManager.SecurityProtocol is process-wide, so this combination also
                // governs later connections made by the application.
                System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls | System.Net.SecurityProtocolType.Tls11 | System.Net.SecurityProtocolType.Tls12;

                // The endpoint path sits in the client's base URL here, so the request itself
                // names no resource.
                var client = new RestSharp.RestClient(WEBSERVICE_URL + "/certificate");

                client.Timeout = -1;
                var request = new RestSharp.RestRequest(RestSharp.Method.GET);
                request.AddHeader("accept", "application/json");
                request.AddHeader("Authorization", "Basic " + _empresaConfigurations.GetEncodedToBase64);

                IRestResponse response = client.Execute(request);

                switch (response.StatusCode)
                {
                    case HttpStatusCode.OK:

                        if (response.Content == null)
                        {
                            return null;

                        }
                        else
                        {
                            // The deserialized record is cached in _downloadedCertificate and then
                            // returned.
                            _downloadedCertificate = JsonConvert.DeserializeObject<DownloadedCertificate>(response.Content);
                            return _downloadedCertificate;
                        }
                    case HttpStatusCode.NoContent: return null;
                    case HttpStatusCode.Unauthorized: throw new Exception("Falha na autenticação, verifique o Client ID e Client Secret e tente novamente!");
                    case HttpStatusCode.Forbidden: throw new Exception("Acesso Negado! Entre em contato com o suporte");
                    case HttpStatusCode.BadRequest: throw new Exception(response.Content.Replace(@"\", ""));
                    default:
                        if (response.ErrorMessage != null)
                        {
                            throw new Exception(response.ErrorMessage);
                        }
                        else
                        {
                            // Unlike GetInfo and Upload, an unhandled status with no transport
                            // error throws here, so callers never get null for it.
                            throw new Exception("StatusCode não configurado!");
                        }
                }
            }
            catch (Exception ex)
            {
                // This also catches the exceptions thrown by the switch above and rethrows them
                // with the same message, so the text users see is unchanged.
                throw new Exception(ex.Message);
            }
        }

    }
}
