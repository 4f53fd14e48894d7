namespace IFood.API.IFoodModels.Order
{
    /// <summary>
    /// Money totals of an order, in decimal so cents stay exact: subTotal is the sum of the items,
    /// benefits the discounts and orderAmount what the order costs in the end.
    /// </summary>
    public class TotalModel
    {
        public decimal subTotal { get; set; }
        public decimal deliveryFee { get; set; }
        public decimal benefits { get; set; }
        public decimal additionalFees { get; set; }
        public decimal orderAmount { get; set; }
    }
}
