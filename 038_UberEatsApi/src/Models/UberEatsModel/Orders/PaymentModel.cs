/*
 * Payment for an order: the charge breakdown and the applied promotions.
 */
namespace UberEats.Api.Models.UberEatsModel.Orders
{
    public class PaymentModel
    {
        public ChargesModel charges { get; set; }
        public PromotionsModel promotions { get; set; }
    }
}
