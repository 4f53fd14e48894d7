/*
 * Plain data shapes for a menu item and its tags, with properties named in snake_case like the
 * JSON fields the controller reads; they hold no logic.
 */
using System.Collections.Generic;

namespace AiqFome.Api.Models.AiqFomeModels.ItemManagement
{
    public class Item
    {
        public int id { get; set; }
        public string uuid { get; set; }
        public string name { get; set; }
        public bool is_block { get; set; }
        public int status { get; set; }
        public string category { get; set; }
        public bool blocked { get; set; }
        public string sku { get; set; }
        public string description { get; set; }
        public List<Tag> tags { get; set; }
        /// <summary>
        /// Nullable, unlike id, so an item with no category id can hold null instead of 0.
        /// </summary>
        public int? category_id { get; set; }
    }
    public class Tag
    {
        public int id { get; set; }
        public string name { get; set; }
    }
}
