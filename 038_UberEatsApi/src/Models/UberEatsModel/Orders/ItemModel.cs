/*
 * One ordered item with quantity, price and chosen modifier groups; those groups hold nested
 * ItemModel lists, so items can nest to any depth.
 */
using System.Collections.Generic;

namespace UberEats.Api.Models.UberEatsModel.Orders
{
    public class ItemModel
    {
        public string id { get; set; }
        public string title { get; set; }
        public string external_data { get; set; }
        public int quantity { get; set; }
        public PriceModel price { get; set; }
        public List<ModifierGroupModel> selected_modifier_groups { get; set; }
        public string special_instructions { get; set; }
    }
}
