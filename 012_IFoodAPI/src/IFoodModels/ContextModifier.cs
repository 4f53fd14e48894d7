/*
 * Pairs a catalog context with an item context id for products.
 */
namespace IFood.API.IFoodModels
{
    public class ContextModifier
    {
        public string catalogContext { get; set; }
        public string itemContextId { get; set; }
    }
}
