/*
 * Holds the token service's reply: the token, the container address and the expiry time.
 */
using System;

namespace XmlAzureBackup
{
    internal class TokenModel
    {
        public string Token { get; set; }
        public string Uri { get; set; }
        public DateTime DataHoraExpiracao { get; set; }
    }
}
