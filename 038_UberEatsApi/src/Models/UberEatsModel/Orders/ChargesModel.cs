/*
 * Charge breakdown for an order. Each of the ten charges is a separate UnitPriceModel holding an
 * int amount, a currency code and formatted text. Any charge missing from the payload stays null,
 * so check it before reading amount.
 */
namespace UberEats.Api.Models.UberEatsModel.Orders
{
    public class ChargesModel
    {
        public UnitPriceModel total { get; set; }
        public UnitPriceModel sub_total { get; set; }
        public UnitPriceModel small_order_fee { get; set; }
        public UnitPriceModel delivery_fee { get; set; }
        public UnitPriceModel cash_amount_due { get; set; }
        public UnitPriceModel pick_and_pack_fee { get; set; }
        public UnitPriceModel tax { get; set; }
        public UnitPriceModel total_fee { get; set; }
        public UnitPriceModel total_fee_tax { get; set; }
        public UnitPriceModel bag_fee { get; set; }
    }
}
