/*
 * Generic envelope that pairs a status code and messages with a typed data payload. Meta is typed
 * as object, so Newtonsoft leaves it as a JSON token that callers convert themselves.
 */
using Newtonsoft.Json;

namespace DorvoTia.Lib.Models
{
    public class LegacyResponseModel<T> where T : class
    {
        [JsonProperty("code")]
        public int Code { get; set; }

        [JsonProperty("message")]
        public string Message { get; set; }

        [JsonProperty("human")]
        public string Human { get; set; }

        [JsonProperty("data")]
        public T Data { get; set; }

        [JsonProperty("meta")]
        public object Meta { get; set; }

        [JsonProperty("date_sync")]
        public long DateSync { get; set; }
    }
}
