namespace QuadeRix.Api.Models.QuadeRixModels.EstablishimentManagement
{
    /// <summary>
    /// Profile of the establishment. Fields marked as not serializable are meant to be read from
    /// the server only. This class has no attributes that enforce that, so the marking is
    /// documentation only.
    /// </summary>
    public class EstablishimentConfigModel
    {
        /// <summary>
        /// Representa o identificador do estabelecimento, obtido durante o processo de vinculo
        /// <para>CAMPO SERIALIZÁVEL: TRUE</para>
        /// </summary>
        public int id_estabelecimento { get; set; }
        /// <summary>
        /// Representa o nome do estabelecimento, este campo pode ser configurado no painel
        /// <para>CAMPO SERIALIZÁVEL: TRUE</para>
        /// </summary>
        public string nome { get; set; }
        /// <summary>
        /// Representa a descrição pequena do estabelecimento. Este campo poder ser configurado no painel
        /// <para>CAMPO SERIALIZÁVEL: TRUE</para>
        /// </summary>
        public string descricao { get; set; }
        /// <summary>
        /// Representa o status do estabelecimento, se está Aberto (1) ou Fechado (0)
        /// <para>CAMPO SERIALIZÁVEL: FALSE</para>
        /// </summary>
        public int status_estabelecimento { get; set; }
        /// <summary>
        /// Representa o status do estabelecimento, se faz ou não serviço de delivery
        /// <para>CAMPO SERIALIZÁVEL: FALSE</para>
        /// </summary>
        public int status_delivery { get; set; }
        /// <summary>
        /// Representa o prazo do serviço de delivery do estabelecimento
        /// <para>CAMPO SERIALIZÁVEL: FALSE</para>
        /// </summary>
        public int? prazo_delivery { get; set; }
        /// <summary>
        /// Representa o status do estabelecimento, se faz ou não serviço de retirada
        /// <para>CAMPO SERIALIZÁVEL: FALSE</para>
        /// </summary>
        public int status_retirada { get; set; }
        /// <summary>
        /// Representa o prazo do serviço de retirada do estabelecimento
        /// <para>CAMPO SERIALIZÁVEL: FALSE</para>
        /// </summary>
        public int? prazo_retirada { get; set; }
    }
}
