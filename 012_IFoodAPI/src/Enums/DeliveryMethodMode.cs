/*
 * Two delivery method modes; DELIVERY is 0, so an unset field reads as DELIVERY.
 */
namespace IFood.API.Enums
{
    public enum DeliveryMethodMode
    {
        DELIVERY,
        TAKEOUT
    }
}
