/*
 * Holds a company's identity and API credentials, which CertificateService sends as HTTP Basic
 * authentication.
 */
namespace AlsaRex.Models
{
    public class EmpresaConfigurationsModel
    {
        public string CNPJ { get; set; }
        public string NomeEmpresa { get; set; }
        public string MerchantId { get; set; }
        public string MerchantSecret { get; set; }
        /// <summary>
        /// This is recomputed on every read as the Base64 of "MerchantId:MerchantSecret", the token
        /// that requests put after "Basic ".
        /// </summary>
        public string GetEncodedToBase64
        {
            get
            {
                return Utils.EncodingConvert.GetToBase64(username: MerchantId, password: MerchantSecret);
            }
        }


    }
}
