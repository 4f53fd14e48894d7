/*
 * A base integer price plus a list of price overrides for specific contexts.
 */
using System.Collections.Generic;

namespace UberEats.Api.Models.UberEatsModel.Menus
{
    public class PriceRulesModel
    {
        public int price { get; set; }
        public List<PriceOverrideModel> overrides { get; set; }
    }
}
