/*
 * Data shape for an extra added to an order item, with its value and sku.
 */
namespace AiqFome.Api.Models.AiqFomeModels.OrderManagement.Items
{
    public class AddicionalItem
    {
        public string name { get; set; }
        public decimal value { get; set; }
        public string sku { get; set; }
    }
}
