/*
 * Default modifier group ids for an item, plus overrides of that list for specific contexts.
 */
using System.Collections.Generic;

namespace UberEats.Api.Models.UberEatsModel.Menus
{
    public class ModifierGroupsRulesModel
    {
        public List<string> ids { get; set; }
        public List<ModifierGroupsOverrideModel> overrides { get; set; }
    }
}
