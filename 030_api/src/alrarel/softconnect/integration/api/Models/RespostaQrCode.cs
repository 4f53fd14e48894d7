using Newtonsoft.Json;

namespace alrarel.softconnect.integration.api.Models
{
    /// <summary>
    /// The gateway wraps each answer in "data".
    /// </summary>
    public class RespostaQrCode
    {
        [JsonProperty("data")]
        public DadosQrCode dadosQrCode { get; set; }
    }
}
