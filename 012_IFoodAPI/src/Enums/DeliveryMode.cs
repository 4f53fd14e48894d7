/*
 * Six delivery modes numbered 0 to 5, with DEFAULT as the zero value.
 */
namespace IFood.API.Enums
{
    public enum DeliveryMode
    {
        DEFAULT,
        ECONOMIC,
        EXPRESS,
        HIGH_DENSITY,
        TURBO,
        PRIORITY
    }
}
