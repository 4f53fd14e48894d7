using Newtonsoft.Json;

namespace alrarel.softconnect.integration.api.Models
{
    /// <summary>
    /// The gateway wraps each answer in "data".
    /// </summary>
    public class RespostaDevice
    {
        [JsonProperty("data")]
        public DeviceModel Device { get; set; }
    }
}
