/*
 * Carries a certificate's details back to callers. DownloadGetInfo fills it from a downloaded
 * record, with the password already decrypted.
 */
using System;

namespace AlsaRex.Models
{
    public class CertificateInfoModel
    {
        public string CNPJ { get; set; }
        public string FileBase64 { get; set; }
        public DateTime? ValidityDate { get; set; }
        public DateTime? CreatedDate { get; set; }
        public string MerchantId { get; set; }
        public string MerchantSecret { get; set; }
        public string PasswordDecrypted { get; set; }
        public bool UserCancel { get; set; } = false;
    }
}
