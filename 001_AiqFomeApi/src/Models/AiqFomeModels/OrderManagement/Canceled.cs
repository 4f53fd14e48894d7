/*
 * Data shape for a cancellation record: the order id as an int, when it happened, the reason and
 * who cancelled.
 */
using System;

namespace AiqFome.Api.Models.AiqFomeModels.OrderManagement
{
    public class Canceled
    {
        public int order_id { get; set; }
        public DateTime created_at { get; set; }
        public string reason { get; set; }
        public string cancelled_by { get; set; }
    }
}
