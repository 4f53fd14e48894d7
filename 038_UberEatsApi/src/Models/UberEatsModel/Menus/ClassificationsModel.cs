/*
 * Dish flags; all three are nullable, so a missing key stays null rather than false or zero.
 */
namespace UberEats.Api.Models.UberEatsModel.Menus
{
    public class ClassificationsModel
    {
        public bool? can_serve_alone { get; set; }
        public bool? is_vegetarian { get; set; }
        public int? alcoholic_items { get; set; }
    }
}
