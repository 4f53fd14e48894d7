namespace NorteNex.Integracao.API.Models
{
    /// <summary>
    /// Item do pędido
    /// </summary>
    public class OrderItem
    {
        public string Id { get; set; }
        public string ProductId { get; set; }
        public string Code { get; set; }
        public string Name { get; set; }
        public decimal Quantity { get; set; }
        public decimal UnitPrice { get; set; }
        public decimal Total { get; set; }
        public string Observation { get; set; }
    }
}
