/*
 * Data shape for a subitem listed under an order item, holding only text fields.
 */
namespace AiqFome.Api.Models.AiqFomeModels.OrderManagement.Items
{
    public class ItemSubItem
    {
        public string id { get; set; }
        public string name { get; set; }
        public string description { get; set; }
        public string sku { get; set; }
    }
}
