/*
 * Full order data with its lines, customer, payment, store, timeline and delivery details; two
 * methods map its boolean flags onto the OrderStatus and OrderDeliveryType enums.
 */
using AiqFome.Api.Enums;
using System;
using System.Collections.Generic;
using AiqFome.Api.Models.AiqFomeModels.OrderManagement.Items;
using AiqFome.Api.Models.AiqFomeModels.OrderManagement.Users;

namespace AiqFome.Api.Models.AiqFomeModels.OrderManagement
{
    public class Order
    {
        public string id { get; set; }
        public string delivery_time { get; set; }
        public DateTime created_at { get; set; }
        public bool is_ready { get; set; }
        public bool is_read { get; set; }
        public bool is_cancelled { get; set; }
        public string order_observations { get; set; }
        public bool is_pickup { get; set; }
        public string pickup_at { get; set; }
        public string coupon_hash { get; set; }
        public string coupon_value { get; set; }
        public List<Item> items { get; set; }
        public User user { get; set; }
        public PaymentMethod payment_method { get; set; }
        public Store store { get; set; }
        public Timeline timeline { get; set; }

        public AiqEntrega aiqentrega { get; set; }

        /// <summary>
        /// Checks the flags in a fixed priority: cancelled before everything, then unread, then
        /// ready. Example: is_read true and is_ready true gives READY, but is_read false with
        /// is_ready true still gives UNREAD.
        /// </summary>
        public OrderStatus GetStatus()
        {
            if (this.is_cancelled)
            {
                return OrderStatus.CANCELED;
            }

            if (!this.is_read)
            {
                return OrderStatus.UNREAD;
            }

            if (this.is_ready)
            {
                return OrderStatus.READY;
            }

            return OrderStatus.READ;
        }
        
        /// <summary>
        /// is_pickup true gives PICKUP; false, the default for a bool, gives DELIVERY.
        /// </summary>
        public OrderDeliveryType GetDeliveryType()
        {
            if (this.is_pickup)
            {
                return OrderDeliveryType.PICKUP;
            }
            return OrderDeliveryType.DELIVERY;
        }
    }
}
