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
    }
}
