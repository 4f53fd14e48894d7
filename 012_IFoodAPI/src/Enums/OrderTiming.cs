/*
 * An order is either IMMEDIATE, the zero default, or SCHEDULED, which is 1.
 */
namespace IFood.API.Enums
{
    public enum OrderTiming
    {
        IMMEDIATE,
        SCHEDULED
    }
}
