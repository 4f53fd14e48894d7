/*
 * Wraps the list of promotions applied to an order's payment.
 */
using System.Collections.Generic;

namespace UberEats.Api.Models.UberEatsModel.Orders
{
    public class PromotionsModel
    {
        public List<PromotionModel> promotions { get; set; }
    }
}
