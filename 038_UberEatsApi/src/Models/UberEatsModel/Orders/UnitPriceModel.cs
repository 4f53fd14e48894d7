/*
 * An amount as an int, with a currency code and preformatted text.
 */
namespace UberEats.Api.Models.UberEatsModel.Orders
{
    public class UnitPriceModel
    {
        public int amount { get; set; }
        public string currency_code { get; set; }
        public string formatted_amount { get; set; }
    }
}
