/*
 * Receives the certificate service's JSON body. JsonConvert fills these properties by matching
 * JSON keys to their names, and the secret still needs decrypting.
 */
using System;

namespace AlsaRex.Models
{
    internal class DownloadedCertificate
    {
        public string cnpj { get; set; }
        public string certificate_file { get; set; }
        public string certificate_secret { get; set; }
        public DateTime? certificate_starton { get; set; }
        public DateTime? certificate_expireson { get; set; }

    }
}
