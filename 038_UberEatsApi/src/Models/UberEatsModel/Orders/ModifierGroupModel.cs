/*
 * Order-side modifier group holding selected and removed items, each an order ItemModel; it is not
 * the menu-side class of the same name.
 */
using System.Collections.Generic;

namespace UberEats.Api.Models.UberEatsModel.Orders
{
    public class ModifierGroupModel
    {
        public string id { get; set; }
        public string title { get; set; }
        public string external_data { get; set; }
        public List<ItemModel> selected_items { get; set; }
        public List<ItemModel> removed_items { get; set; }
    }
}
