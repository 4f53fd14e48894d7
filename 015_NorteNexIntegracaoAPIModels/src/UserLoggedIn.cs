namespace NorteNex.Integracao.API.Models
{
    /// <summary>
    /// Usuário do token (auth/user); o Id é o do estabelecimento quando Role é MERCHANT
    /// </summary>
    internal class UserLoggedIn
    {
        public string Id { get; set; }
        public string Name { get; set; }
        public string Email { get; set; }
        public string Role { get; set; }
    }
}
