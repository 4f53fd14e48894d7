/*
 * Three time units, minutes, hours and days, as named values.
 */
namespace AutoUpdaterDotNET
{
    public enum RemindLaterFormat
    {
        Minutes,
        Hours,
        Days
    }
}
