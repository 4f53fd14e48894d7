/*
 * A payment method is either ONLINE, value 0, or OFFLINE, value 1.
 */
namespace IFood.API.Enums
{
    public enum PaymentMethodType
    {
        ONLINE,
        OFFLINE
    }
}
