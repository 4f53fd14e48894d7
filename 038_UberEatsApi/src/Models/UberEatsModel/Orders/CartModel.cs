/*
 * An order cart: the ordered items from the Orders namespace, a version id and free-text special
 * instructions.
 */
using System.Collections.Generic;

namespace UberEats.Api.Models.UberEatsModel.Orders
{
    public class CartModel
    {
        public List<ItemModel> items { get; set; }
        public string version_id { get; set; }
        public string special_instructions { get; set; }
    }
}
