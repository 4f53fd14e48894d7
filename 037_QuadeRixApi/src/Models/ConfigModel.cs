namespace QuadeRix.Api.Models
{
    public class ConfigModel
    {
        /// <summary>
        /// Selecione se vai produzir ou testar.
        /// </summary>
        public bool AmbienteHomologacao { set; get; }
        /// <summary>
        /// ID do estabelecimento. Fornecido pelo QuadeRix
        /// </summary>
        public int IdEstabelecimento { set; get; }
        /// <summary>
        /// Endereço base da API de homologação e de produção; apontam o cliente para outro servidor (ex.: o stand-in local).
        /// </summary>
        public string UrlHomologacao { set; get; } = "https://sandbox.quaderix.com/api2";
        public string UrlProducao { set; get; } = "https://www.quaderix.com/api2";
    }
}
