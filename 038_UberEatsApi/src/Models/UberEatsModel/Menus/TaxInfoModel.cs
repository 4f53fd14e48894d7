/*
 * Tax rate and VAT percentage as doubles; an absent key becomes 0.
 */
namespace UberEats.Api.Models.UberEatsModel.Menus
{
    public class TaxInfoModel
    {
        public double tax_rate { get; set; }
        public double vat_rate_percentage { get; set; }
    }
}
