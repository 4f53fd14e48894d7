/*
 * Data shape for a required choice on an order item, with its group, value and sku.
 */
namespace AiqFome.Api.Models.AiqFomeModels.OrderManagement.Items
{
    public class MandatoryItem
    {
        public string group { get; set; }
        public string name { get; set; }
        public decimal value { get; set; }
        public string sku { get; set; }
    }
}
