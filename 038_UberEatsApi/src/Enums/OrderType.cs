/*
 * Order fulfillment types: pickup, dine-in and two delivery variants.
 */
namespace UberEats.Api.Enums
{
    public enum OrderType
    {
        PICK_UP, DINE_IN, DELIVERY_BY_UBER, DELIVERY_BY_RESTAURANT   
    }
}
