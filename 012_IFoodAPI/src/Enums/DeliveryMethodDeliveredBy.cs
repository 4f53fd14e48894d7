/*
 * Enumerates three delivery-party values, numbered 0 to 2 in declaration order.
 */
namespace IFood.API.Enums
{
    public enum DeliveryMethodDeliveredBy
    {
        NOT_APPLICABLE,
        MERCHANT,
        IFOOD
    }
}
