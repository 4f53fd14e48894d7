/*
 * A wrapper for a list of new orders; each entry holds an id, its state as a raw string rather
 * than an enum, and placed_at.
 */
using System;
using System.Collections.Generic;

namespace UberEats.Api.Models.UberEatsModel.Orders
{
    public class NewOrdersModel
    {
        public List<NewOrderModel> orders { get; set; }
    }

    public class NewOrderModel
    {
        public string id { get; set; }
        public string current_state { get; set; }
        public DateTime placed_at { get; set; }
    }
}
