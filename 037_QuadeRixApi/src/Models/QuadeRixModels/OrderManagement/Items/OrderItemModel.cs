using System.Collections.Generic;

namespace QuadeRix.Api.Models.QuadeRixModels.OrderManagement.Items
{
    /// <summary>
    /// Representa um Item dentro de um OrderModel
    /// </summary>
    public class OrderItemModel
    {
        /// <summary>
        /// Representa o identificador da categoria/seção deste item
        /// </summary>
        public int id_categoria { get; set; }
        /// <summary>
        /// Representa o código da categoria/seção deste item
        /// </summary>
        public string codigo_categoria { get; set; }
        /// <summary>
        /// Representa o nome da categoria/seção deste item
        /// </summary>
        public string categoria { get; set; }
        /// <summary>
        /// Representa o identificador da opção deste item
        /// </summary>
        public int id_opcao { get; set; }
        /// <summary>
        /// Representa o nome da opção deste item
        /// </summary>
        public string opcao { get; set; }
        /// <summary>
        /// Representa o identificador deste item
        /// </summary>
        public int id_produto { get; set; }
        /// <summary>
        /// Representa o código deste item
        /// </summary>
        public string codigo { get; set; }
        /// <summary>
        /// Representa o nome deste item
        /// </summary>
        public string produto { get; set; }
        /// <summary>
        /// Representa o identificador do segundo item deste item
        /// </summary>
        public object id_produto_2 { get; set; }
        /// <summary>
        /// Representa o código do segundo item deste item
        /// </summary>
        public string codigo_2 { get; set; }
        /// <summary>
        /// Representa o nome do segundo item deste item
        /// </summary>
        public object produto_2 { get; set; }
        /// <summary>
        /// Representa a observação enviada pelo cliente
        /// </summary>
        public string obs { get; set; }
        /// <summary>
        /// Representa o valor deste item
        /// </summary>
        public double valor { get; set; }
        /// <summary>
        /// Representa a quantidade deste item
        /// </summary>
        public double quantidade { get; set; }
        /// <summary>
        /// Representa a lista dos adicionais deste item
        /// </summary>
        public List<AdditionalItemModel> adicionais { get; set; }
    }
}
