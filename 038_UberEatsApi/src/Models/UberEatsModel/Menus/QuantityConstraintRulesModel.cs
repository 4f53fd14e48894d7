/*
 * Default quantity constraints plus context overrides; both menu items and modifier groups use
 * this class for quantity_info.
 */
using System.Collections.Generic;

namespace UberEats.Api.Models.UberEatsModel.Menus
{
    public class QuantityConstraintRulesModel
    {
        public QuantityConstraintModel quantity { get; set; }
        public List<QuantityConstraintOverrideModel> overrides { get; set; }
    }
}
