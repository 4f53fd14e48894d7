using System.Collections.Generic;
using Newtonsoft.Json;

namespace alrarel.softconnect.integration.api.Models
{
    /// <summary>
    /// The gateway wraps each answer in "data".
    /// </summary>
    public class RespostaDevicesAll
    {
        [JsonProperty("data")]
        public List<DeviceModel> Devices { get; set; }
    }
}
