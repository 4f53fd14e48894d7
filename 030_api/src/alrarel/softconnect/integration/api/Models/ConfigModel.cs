using System;

namespace alrarel.softconnect.integration.api.Models
{
    public class ConfigModel
    {
        /// <summary>
        /// The gateway's address (the files name none): by default the stand-in on this machine.
        /// </summary>
        public string UrlBase { get; set; } = "http://127.0.0.1:8099";
        public string TokenEndPoint { get; set; } = "/authentication/token";
        public string ClientID { get; set; }
        public string ClientSecret { get; set; }
        public string DeviceID { get; set; }
        public string Token { get; set; }
        public DateTime TokenValidade { get; set; }
        /// <summary>
        /// Milliseconds: 3 * 60 * 1000 = 180000, i.e. three minutes.
        /// </summary>
        public int Timeout { get; set; } = 3 * 60 * 1000;
    }
}
