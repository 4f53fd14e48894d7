/*
 * Three order types numbered 0 to 2, with DELIVERY as the default value.
 */
namespace IFood.API.Enums
{
    public enum OrderType
    {
        DELIVERY,
        INDOOR,
        TAKEOUT
    }
}
