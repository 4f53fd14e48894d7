/*
 * A full order: ids, eater, cart, payment, timestamps and packaging. current_state and type go
 * through StringEnumConverter, so they are read by enum name and an unrecognised value makes
 * deserialization fail. A missing DateTime becomes DateTime.MinValue.
 */
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;
using System;
using UberEats.Api.Enums;

namespace UberEats.Api.Models.UberEatsModel.Orders
{
    public class OrderModel
    {
        public string id { get; set; }
        public string display_id { get; set; }
        public string external_reference_id { get; set; }

        [JsonConverter(typeof(StringEnumConverter))]
        public OrderState current_state { get; set; }
        public EaterModel eater { get; set; }
        public CartModel cart { get; set; }
        public PaymentModel payment { get; set; }
        public DateTime placed_at { get; set; }
        public DateTime estimated_ready_for_pickup_at { get; set; }

        [JsonConverter(typeof(StringEnumConverter))]
        public OrderType type { get; set; }
        public PackagingModel packaging { get; set; }
    }
}
