/*
 * One menu-wide display option; a missing key deserializes as false.
 */
namespace UberEats.Api.Models.UberEatsModel.Menus
{
    public class DisplayOptionsModel
    {
        public bool disable_item_instructions { get; set; }
    }
}
