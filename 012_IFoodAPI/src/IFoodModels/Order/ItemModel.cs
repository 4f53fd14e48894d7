namespace IFood.API.IFoodModels.Order
{
    /// <summary>
    /// One line of an order; totalPrice is quantity times unitPrice.
    /// </summary>
    public class ItemModel
    {
        public string id { get; set; }
        public int index { get; set; }
        public string name { get; set; }
        public string externalCode { get; set; }
        public decimal quantity { get; set; }
        public decimal unitPrice { get; set; }
        public decimal totalPrice { get; set; }
        public string observations { get; set; }
    }
}
