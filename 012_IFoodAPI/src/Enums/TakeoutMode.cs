/*
 * Two takeout modes, with DEFAULT as 0 and PICKUP_AREA as 1.
 */
namespace IFood.API.Enums
{
    public enum TakeoutMode
    {
        DEFAULT,
        PICKUP_AREA
    }
}
