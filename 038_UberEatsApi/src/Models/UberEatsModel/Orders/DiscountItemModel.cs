/*
 * Identifies a discounted item by external id, together with its discounted quantity.
 */
namespace UberEats.Api.Models.UberEatsModel.Orders
{
    public class DiscountItemModel
    {
        public string external_id { get; set; }
        public int discounted_quantity { get; set; }
    }
}
