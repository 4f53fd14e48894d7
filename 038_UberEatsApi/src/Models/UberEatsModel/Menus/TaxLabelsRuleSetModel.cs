/*
 * Wraps the default tax label info for a menu item.
 */
namespace UberEats.Api.Models.UberEatsModel.Menus
{
    public class TaxLabelsRuleSetModel
    {
        public TaxLabelsInfoModel default_value { get; set; }
    }
}
