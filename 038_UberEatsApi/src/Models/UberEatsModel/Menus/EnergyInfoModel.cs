/*
 * Energy range with a display type; nullable bounds let an absent limit stay null instead of 0.
 */
namespace UberEats.Api.Models.UberEatsModel.Menus
{
    public class EnergyInfoModel
    {
        public int? lower_range { get; set; }
        public int? upper_range { get; set; }
        public string display_type { get; set; }
    }
}
