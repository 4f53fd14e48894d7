/*
 * Bundles company settings with a certificate's save path, content and password;
 * CertificateService reads the company settings and save path.
 */
namespace AlsaRex.Models
{
    public class CertificateConfigurationsModel
    {
        public EmpresaConfigurationsModel EmpresaConfigurations { get; set; }
        public string CertificateSaveLocation { get; set; }
        public string CertificateBase64 { get; set; }
        public string CertificatePassword { get; set; }
    }
}
