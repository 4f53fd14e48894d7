/*
 * Plain data holder for an order coupon: a code, a type and three numeric amounts, with no logic.
 */
namespace QuadeRix.Api.Models.QuadeRixModels.OrderManagement
{
    public class OrderCoupon
    {
        public string codigo { set; get; }
        public string tipo { set; get; }
        public double valor { set; get; }
        public double desconto_maximo { set; get; }
        public double desconto_valor { set; get; }
    }
}
