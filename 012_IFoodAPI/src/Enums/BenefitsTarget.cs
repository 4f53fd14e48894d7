/*
 * Enumerates four benefit targets, numbered 0 to 3 in declaration order.
 */
namespace IFood.API.Enums
{
    public enum BenefitsTarget
    {
        ITEM,
        CART,
        DELIVERY_FEE,
        PROGRESSIVE_DISCOUNT_ITEM
    }
}
