namespace QuadeRix.Api.Models.QuadeRixModels.OrderManagement.Items
{
    /// <summary>
    /// Representa um adicional dentro de um OrderItemModel
    /// </summary>
    public class AdditionalItemModel
    {
        /// <summary>
        /// Representa o tipo de adicional
        /// </summary>
        public int id_tipo { get; set; }
        /// <summary>
        /// Representa o identificador deste item
        /// </summary>
        public int id_adicional { get; set; }
        /// <summary>
        /// Representa o código deste item
        /// </summary>
        public string codigo { get; set; }
        /// <summary>
        /// Representa o nome deste item
        /// </summary>
        public string nome { get; set; }
        /// <summary>
        /// Representa o valor deste item
        /// </summary>
        public double valor { get; set; }
        /// <summary>
        /// Representa a quantidade deste item
        /// </summary>
        public double quantidade { get; set; }
    }
}
