/*
 * Four store-side replacement choices, numbered 0 to 3 in declaration order.
 */
namespace IFood.API.Enums
{
    public enum ReplacementOption
    {
        STORE_CHOOSE_OTHER_ITEMS,
        STORE_CONTACT_CUSTOMER,
        STORE_CANCEL_ORDER,
        STORE_REMOVE_ITEMS
    }
}
