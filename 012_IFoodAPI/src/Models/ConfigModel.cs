/*
 * Holds settings for one MerchantId: the authorization code and verifier, the tokens, the
 * AmbienteHomologacao flag and the ApiVersionCardapio choice.
 */
using IFood.API.Enums;

namespace IFood.API.Models
{
    public class ConfigModel
    {
        public string MerchantId { get; set; }
        public string AutorizationCodeVerifier { get; set; }
        public string AutorizationCode { get; set; }
        public bool AmbienteHomologacao { get; set; }
        public string Token { get; set; }
        public string RefreshToken { get; set; }
        public ApiVersionCardapio ApiVersionCardapio { get; set; }
    }
}
