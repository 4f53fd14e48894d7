/*
 * Models the token response, where RespostaTokenData works out the expiry time locally from
 * expires_in.
 */
using Newtonsoft.Json;
using System;

namespace IntegracaoBriveVo.Models.BriveVo.Authentication
{
    public class RespostaToken
    {
        public bool valido { get; set; }
        public int code { get; set; }
        public string message { get; set; }
        public string human { get; set; }
        public RespostaTokenData data  { get; set;}
    }
    
    public class RespostaTokenData
    {
        public string token { get; set; }
        private int _expires_in { get; set; }
        public int expires_in {
            get
            {
                return _expires_in;
            }
            set
            {
                _expires_in = value;
                // Setting expires_in stamps the local clock, so expiry counts from when the value
                // was assigned: expires_in = 3600 set at time T gives DataHoraExpiracaoToken = T +
                // 1 hour.
                _DataHoraCapturaToken = DateTime.Now;
            }
        }
         
        public string type { get; set; }
        public string scope { get; set; }
        /// <summary>
        /// If expires_in was never set, the capture time is DateTime.MinValue, so this returns a
        /// time long past.
        /// </summary>
        public DateTime DataHoraExpiracaoToken {
            get {
                return _DataHoraCapturaToken.AddSeconds(this.expires_in);
            }
        }

        private DateTime _DataHoraCapturaToken { get; set; }

    }

}
