/*
 * Root of a menu document: menus, categories, items and modifier groups sit in separate flat
 * lists, alongside display options and a menu type string.
 */
using System.Collections.Generic;

namespace UberEats.Api.Models.UberEatsModel.Menus
{
    public class MenusRootModel
    {
        public List<MenuModel> menus { get; set; }
        public List<CategoryModel> categories { get; set; }
        public List<ItemModel> items { get; set; }
        public List<ModifierGroupModel> modifier_groups { get; set; }
        public DisplayOptionsModel display_options { get; set; }
        public string menu_type { get; set; }
    }
}
