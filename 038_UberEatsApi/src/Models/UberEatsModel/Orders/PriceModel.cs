/*
 * Unit and total prices for an item in plain and base variants, each a UnitPriceModel.
 */
namespace UberEats.Api.Models.UberEatsModel.Orders
{
    public class PriceModel
    {
        public UnitPriceModel unit_price { get; set; }
        public UnitPriceModel total_price { get; set; }
        public UnitPriceModel base_unit_price { get; set; }
        public UnitPriceModel base_total_price { get; set; }
    }
}
