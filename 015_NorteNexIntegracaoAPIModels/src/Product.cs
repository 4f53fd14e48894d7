namespace NorteNex.Integracao.API.Models
{
    /// <summary>
    /// Informações sobre o produto
    /// </summary>
    public class Product
    {
        public string MerchantId { get; set; }
        public string Id { get; set; }
        public string CategoryId { get; set; }
        public string Code { get; set; }
        public string Name { get; set; }
        public string Description { get; set; }
        public decimal Price { get; set; }
        public int Priority { get; set; }
        public string Availability { get; set; }
    }
}
