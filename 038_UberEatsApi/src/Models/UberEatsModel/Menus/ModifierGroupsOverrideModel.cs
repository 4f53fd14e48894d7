/*
 * Replaces the list of modifier group ids for one context, given as a context type and value
 * string.
 */
using System.Collections.Generic;

namespace UberEats.Api.Models.UberEatsModel.Menus
{
    public class ModifierGroupsOverrideModel
    {
        public string context_type { get; set; }
        public string context_value { get; set; }
        public List<string> ids { get; set; }
    }
}
