namespace NorteNex.Integracao.API.Models
{
    using NorteNex.Integracao.API.Models.Enums;

    /// <summary>
    /// Classe utilizada para informar os dados de acesso e configurações iniciais
    /// </summary>
    public class ApiConfig
    {
        /// <summary>
        /// Ambiente o qual se destina a integração (Homologação ou produção)
        /// </summary>
        public Environment Environment { get; set; }

        /// <summary>
        /// Usuario de acesso disponibilizado na homologação ou produção
        /// </summary>
        public string Username { get; set; }

        /// <summary>
        /// Senha de acesso disponibilizado na homologação ou produção
        /// </summary>
        public string Password { get; set; }

        /// <summary>
        /// informar o TLS necessário para realizar as requisições com a API
        /// </summary>
        public TlsProtocol TlsProtocol { get; set; }
    }
}
