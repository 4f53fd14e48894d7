/*
 * Payment data of an order: subtotal, delivery tax, total, change and coupon as decimals, a
 * pre-paid flag, and a nested service fee split into store, aiq and total parts.
 */
namespace AiqFome.Api.Models.AiqFomeModels.OrderManagement
{
    public class PaymentMethod
    {
        public string name { get; set; }
        public decimal subtotal { get; set; }
        public decimal delivery_tax { get; set; }
        public decimal total { get; set; }
        public decimal change { get; set; }
        public decimal coupon_value { get; set; }
        public bool pre_paid { get; set; }
        public PaymentMethodServiceFee service_fee { get; set; }
    }

    public class PaymentMethodServiceFee
    {
        public int store { get; set; }
        public decimal aiq { get; set; }
        public decimal total { get; set; }
    }
}
