namespace NFeManager.Integracao.Models
{
    using Enums;

    /// <summary>
    /// Este Grupo se destina a comercialização de armamentos de uso do exército, marinha ou de uso restrito e utilizados pela segurança pública.
    /// </summary>
    public class ItemEspecificoArmamentos
    {
        /// <summary>
        /// Weapon group fields carry no layout attributes, unlike the other item groups. The two
        /// serial numbers identify the weapon and its barrel separately, so both are kept as
        /// strings.
        /// </summary>
        public enumItemEspecificoArmamentosTipoArma TipoArma { get; set; }
        public string NumeroSerieArma { get; set; }
        public string NumeroSerieCano { get; set; }
        public string DescricaoCompletaArma { get; set; }
    }
}
