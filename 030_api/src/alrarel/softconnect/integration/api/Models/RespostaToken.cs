namespace alrarel.softconnect.integration.api.Models
{
    /// <summary>
    /// Answer of the client-credentials token request.
    /// </summary>
    internal class RespostaToken
    {
        public string access_token { get; set; }
        public int expires_in { get; set; }
    }
}
