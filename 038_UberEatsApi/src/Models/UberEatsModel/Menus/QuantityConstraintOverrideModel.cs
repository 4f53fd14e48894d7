/*
 * Quantity constraints that apply only in the context named by the type and value.
 */
namespace UberEats.Api.Models.UberEatsModel.Menus
{
    public class QuantityConstraintOverrideModel
    {
        public string context_type { get; set; }
        public string context_value { get; set; }
        public QuantityConstraintModel quantity { get; set; }
    }
}
