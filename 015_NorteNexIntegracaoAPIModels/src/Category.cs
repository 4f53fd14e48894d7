/*
 * Plain data model that JSON category responses deserialize into, holding identifiers, priority,
 * availability and the category's products.
 */
namespace NorteNex.Integracao.API.Models
{
    using System.Collections.Generic;

    /// <summary>
    /// Informações sobre a categoria
    /// </summary>
    public class Category
    {
        public string MerchantId { get; set; }
        public string Id { get; set; }
        public string Code { get; set; }
        public string Name { get; set; }
        public int Priority { get; set; }
        public string Availability { get; set; }
        /// <summary>
        /// Stays null when the response JSON carries no products.
        /// </summary>
        public List<Product> Products { get; set; }
    }
}
