/*
 * Menu-side modifier group: id, external data, title, quantity rules, option references by id and
 * type, and a display type. It is distinct from the order-side class of the same name.
 */
using System.Collections.Generic;

namespace UberEats.Api.Models.UberEatsModel.Menus
{
    public class ModifierGroupModel
    {
        public string id { get; set; }
        public string external_data { get; set; }
        public MultiLanguageTextModel title { get; set; }
        public QuantityConstraintRulesModel quantity_info { get; set; }
        public List<MenuEntityModel> modifier_options { get; set; }
        public string display_type { get; set; }
    }
}
