/*
 * One promotion on an order. StringEnumConverter reads promo_type by enum name. The value,
 * percentage and delivery fee fields are ints that become 0 when absent, and a list of discounted
 * items follows.
 */
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;
using System.Collections.Generic;
using UberEats.Api.Enums;

namespace UberEats.Api.Models.UberEatsModel.Orders
{
    public class PromotionModel
    {
        public string external_promotion_id { get; set; }

        [JsonConverter(typeof(StringEnumConverter))]
        public PromoTypeEnum promo_type { get; set; }
        public int promo_discount_value { get; set; }
        public int promo_discount_percentage { get; set; }
        public int promo_delivery_fee_value { get; set; }
        public List<DiscountItemModel> discount_items { get; set; }
    }
}
