/*
 * Flattened order summary: order_id as an int, the same read, ready and cancelled flags as Order,
 * a nullable cancelled_at, and store fields and the user name inlined.
 */
using System;

namespace AiqFome.Api.Models.AiqFomeModels.OrderManagement
{
    public class OrderSimple
    {
        public int order_id { get; set; }
        public DateTime created_at { get; set; }
        public bool is_ready { get; set; }
        public bool is_read { get; set; }
        public bool is_cancelled { get; set; }
        public DateTime? cancelled_at { get; set; }
        public string user_name { get; set; }
        public string order_delivery_time { get; set; }
        public bool order_is_pickup { get; set; }
        public int store_id { get; set; }
        public string store_name { get; set; }
    }
}
