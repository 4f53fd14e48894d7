/*
 * Describes one menu item: id, external data, translated text, image URL and optional rule objects
 * for price, quantity, suspension, modifier group ids, tax, nutrition, dish flags, visibility and
 * tax labels. It shares its name with the order-side ItemModel, so the namespace decides which
 * class is meant.
 */
namespace UberEats.Api.Models.UberEatsModel.Menus
{
    public class ItemModel
    {
        public string id { get; set; }
        public string external_data { get; set; }
        public MultiLanguageTextModel title { get; set; }
        public MultiLanguageTextModel description { get; set; }
        public string image_url { get; set; }
        public PriceRulesModel price_info { get; set; }
        public QuantityConstraintRulesModel quantity_info { get; set; }
        public SuspensionRulesModel suspension_info { get; set; }
        public ModifierGroupsRulesModel modifier_group_ids { get; set; }
        public TaxInfoModel tax_info { get; set; }
        public NutritionalInfoModel nutritional_info { get; set; }
        public DishInfoModel dish_info { get; set; }
        public VisibilityInfoModel visibility_info { get; set; }
        public TaxLabelsRuleSetModel tax_label_info { get; set; }
    }
}
