/*
 * Data carried on an order under aiqentrega: status texts, nullable status times, and the driver's
 * name and phone.
 */
using System;

namespace AiqFome.Api.Models.AiqFomeModels.OrderManagement
{
    public class AiqEntrega
    {
        public string current_status { get; set; }
        public DateTime? delivery_at { get; set; }
        public string last_status { get; set; }
        public DateTime? last_status_at { get; set; }
        public string driver_name { get; set; }
        public string driver_phone { get; set; }
    }
}
