/*
 * Wraps the optional dish classifications attached to a menu item.
 */
namespace UberEats.Api.Models.UberEatsModel.Menus
{
    public class DishInfoModel
    {
        public ClassificationsModel classifications { get; set; }
    }
}
