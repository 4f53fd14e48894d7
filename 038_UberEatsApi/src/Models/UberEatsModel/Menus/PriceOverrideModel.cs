/*
 * A price for one context type and value; price is an int, so a missing key becomes 0.
 */
namespace UberEats.Api.Models.UberEatsModel.Menus
{
    public class PriceOverrideModel
    {
        public string context_type { get; set; }
        public string context_value { get; set; }
        public int price { get; set; }
    }
}
