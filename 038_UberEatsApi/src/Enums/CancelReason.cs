/*
 * Cancellation reasons; SetOrderStatus sends the chosen member's name as the reason.
 */
namespace UberEats.Api.Enums
{
    public enum CancelReason
    {
        OUT_OF_ITEMS, KITCHEN_CLOSED, CUSTOMER_CALLED_TO_CANCEL, RESTAURANT_TOO_BUSY, CANNOT_COMPLETE_CUSTOMER_NOTE, OTHER
    }
}
