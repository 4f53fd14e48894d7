/*
 * Data shape for one line of an order: name, size, prices, quantity and notes, plus lists of
 * mandatory choices, extras and subitems.
 */
using System.Collections.Generic;

namespace AiqFome.Api.Models.AiqFomeModels.OrderManagement.Items
{
    public class Item
    {
        public string id { get; set; }
        public string name { get; set; }
        public string sku { get; set; }
        public string category_name { get; set; }
        public string size { get; set; }
        public decimal unit_value { get; set; }
        /// <summary>
        /// Nullable, so a line with no promotional price holds null rather than 0.
        /// </summary>
        public decimal? promotional_value { get; set; }
        /// <summary>
        /// Decimal, not int, so fractional quantities fit.
        /// </summary>
        public decimal quantity { get; set; }
        public decimal? discount_tax { get; set; }
        public string description { get; set; }
        public string observations { get; set; }
        public List<MandatoryItem> order_mandatory_items { get; set; }
        public List<AddicionalItem> order_additional_items { get; set; }
        public List<ItemSubItem> order_item_subitems { get; set; }
    }
}
