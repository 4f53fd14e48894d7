/*
 * Calorie and kilojoule ranges, each an optional EnergyInfoModel.
 */
namespace UberEats.Api.Models.UberEatsModel.Menus
{
    public class NutritionalInfoModel
    {
        public EnergyInfoModel calories { get; set; }
        public EnergyInfoModel kilojoules { get; set; }
    }
}
