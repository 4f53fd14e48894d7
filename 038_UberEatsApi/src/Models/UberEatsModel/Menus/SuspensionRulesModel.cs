/*
 * A default suspension plus overrides held as plain object entries, so their shape is not checked.
 */
using System.Collections.Generic;

namespace UberEats.Api.Models.UberEatsModel.Menus
{
    public class SuspensionRulesModel
    {
        public SuspensionModel suspension { get; set; }
        public List<object> overrides { get; set; }
    }
}
