using Newtonsoft.Json;
using System;

namespace DorvoTia.Lib.Models
{
    public class TokenResponseModel
    {
        /// <summary>
        /// Set when expires_in is assigned, so the expiry counts from deserialization time, not
        /// from when the server issued the token.
        /// </summary>
        private DateTime _TokenCaptureDateTime { get; set; }

        [JsonProperty("token")]
        public string AccessToken { get; set; }

        [JsonProperty("type")]
        public string TokenType { get; set; }

        private int _expires_in { get; set; }

        [JsonProperty("expires_in")]
        public int expires_in
        {
            get
            {
                return _expires_in;
            }
            set
            {
                // Captura a data e hora atual para o token
                _expires_in = value;
                // Local clock time; the expiry below is therefore in local time.
                _TokenCaptureDateTime = DateTime.Now;
            }
        }

        [JsonProperty("scope")]
        public string Scope { get; set; }

        public DateTime TokenExpiryDateTime
        {
            get
            {
                // Calcula e retorna a data e hora
                return _TokenCaptureDateTime.AddSeconds(expires_in);
            }
            set
            {
                //Se necessário, permite setar a data e hora de captura do token
                _TokenCaptureDateTime = value;
            }
        }

    }
}
