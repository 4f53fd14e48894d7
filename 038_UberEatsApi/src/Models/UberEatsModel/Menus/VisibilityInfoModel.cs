/*
 * Wraps the optional visibility hours for a menu item.
 */
namespace UberEats.Api.Models.UberEatsModel.Menus
{
    public class VisibilityInfoModel
    {
        public VisibilityHoursModel hours { get; set; }
    }
}
