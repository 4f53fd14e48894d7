namespace AiqFome.Api.Models
{
    /// <summary>
    /// Settings read once by the ServiceController constructor, which also overwrites ClientId and
    /// ClientSecret. Changing AmbienteHomologacao afterwards does not move an existing controller
    /// to the other environment.
    /// </summary>
    public class ConfigModel
    {
        /// <summary>
        /// Esse parametro deve receber true quando precisar usar o ambiente de teste da AiqFome
        /// Não deve ser um valor mutavel.
        /// </summary>
        public bool AmbienteHomologacao { get; set; } = false;

        /// <summary>
        /// Nome de usuario utilizado para acessar os dados na api da AiqFome
        /// </summary>
        public string UserName { get; set; }

        /// <summary>
        /// Senha de acesso utilizada para acessar os dados na api da AiqFome
        /// </summary>
        public string Password { get; set; }

        /// <summary>
        /// Chave da loja gerada pela AiqFome
        /// Cada loja possui apenas uma chave
        /// normalmente essa chave pode ser obtida na aba Configurações, na página Acesso a API 
        /// </summary>
        public string StoreId { get; set; }

        /// <summary>
        /// Client ID utilizado para acessar a api.
        /// </summary>
        public string ClientId { get; set; } = "YOUR_CLIENT_ID";

        /// <summary>
        /// Client Secret utilizada para acessar a api, esse valor depende do ambiente de produção ou de homologação.
        /// </summary>
        public string ClientSecret { get; set; } = "YOUR_HOMOLOGATION_CLIENT_SECRET";

        /// <summary>
        /// Sent as the Aiq-User-Agent header on every request, including the token requests.
        /// </summary>
        public string AiqUserAgent { get; set; } = "parceiro(contato@parceiro.example)";
    }
}
