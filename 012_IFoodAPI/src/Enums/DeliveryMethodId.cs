/*
 * Enumerates three delivery method ids, with DEFAULT as 0 and as the default value.
 */
namespace IFood.API.Enums
{
    public enum DeliveryMethodId
    {
        DEFAULT,
        ECONOMIC,
        PICKUP_AREA
    }
}
