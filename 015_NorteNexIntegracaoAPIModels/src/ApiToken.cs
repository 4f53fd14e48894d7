namespace NorteNex.Integracao.API.Models
{
    /// <summary>
    /// Classe para contér o token de acesso do usuário 
    /// </summary>
    internal class ApiToken
    {
        public bool Authenticated { get; set; }
        public string Message { get; set; }
        /// <summary>
        /// This is sent as the Bearer value. Request treats an empty token as not signed in.
        /// </summary>
        public string Token { get; set; }
        public string TokenType { get; set; }
        public int ExpiresIn { get; set; }
    }
}
