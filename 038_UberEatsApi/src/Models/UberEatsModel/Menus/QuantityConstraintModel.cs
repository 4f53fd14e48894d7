/*
 * Quantity limits for an item or group; every field is nullable, so an unset limit stays null and
 * differs from an explicit zero.
 */
namespace UberEats.Api.Models.UberEatsModel.Menus
{
    public class QuantityConstraintModel
    {
        public int? min_permitted { get; set; }
        public int? max_permitted { get; set; }
        public int? default_quantity { get; set; }
        public int? charge_above { get; set; }
        public int? refund_under { get; set; }
    }
}
