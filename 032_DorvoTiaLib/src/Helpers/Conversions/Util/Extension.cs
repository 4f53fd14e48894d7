/*
 * Extension methods that read numbers and dates from strings without throwing and turn durations,
 * dates and Unix timestamps into text or back. Each failed or empty parse returns a fallback
 * instead: the caller's default, or the current local time for dates. The methods share no state
 * and need no call order.
 */
using System;
using System.Diagnostics;
using System.Globalization;

namespace DorvoTia.Lib.Helpers.Conversions.Util
{
    public static class Extension
    {

        public static decimal ToDecimalSafe(this string source, decimal valor_padrao = 0)
        {
            // Null or empty input returns the default. Any parse failure, such as overflow or bad
            // text, also returns it. Invariant culture makes "1.5" read as 1.5 on any machine.
            if (string.IsNullOrEmpty(source)) return valor_padrao;

            try
            {
                return decimal.Parse(source, CultureInfo.InvariantCulture);
            }
            catch (Exception)
            {
                return valor_padrao;
            }
        }
        public static double ToDoubleSafe(this string source, double valor_padrao = 0)
        {
            if (string.IsNullOrEmpty(source)) return valor_padrao;

            try
            {
                return double.Parse(source, CultureInfo.InvariantCulture);
            }
            catch (Exception)
            {
                return valor_padrao;
            }
        }

        public static int ToIntSafe(this string source, int valor_padrao = 0)
        {
            if (string.IsNullOrEmpty(source)) return valor_padrao;

            try
            {
                return int.Parse(source, CultureInfo.InvariantCulture);
            }
            catch (Exception)
            {
                return valor_padrao;
            }
        }

        public static string GetFormattedDuration(this Stopwatch stopwatch)
        {
            TimeSpan ts = stopwatch.Elapsed;

            // Units are checked from largest down, so 90 minutes gives "1.50 horas" and 45 seconds
            // gives "45.00 segundos".
            if (ts.TotalHours >= 1)
            {
                return $"{ts.TotalHours:F2} horas";
            }

            if (ts.TotalMinutes >= 1)
            {
                return $"{ts.TotalMinutes:F2} minutos";
            }

            if (ts.TotalSeconds >= 1)
            {
                return $"{ts.TotalSeconds:F2} segundos";
            }

            return $"{ts.TotalMilliseconds:F2} milissegundos";
        }

        public static DateTime ToDateTimeSafe(this string source)
        {
            // Parsing uses the current culture.
            if (DateTime.TryParse(source, out var data))
            {
                return data;
            }

            return DateTime.Now;
        }

        public static string ToFormattedDateString(this DateTime? data)
        {
            // A null data is not equal to default(DateTime), so it reaches the next line and
            // returns null. Only DateTime.MinValue gives an empty string.
            if (data == default(DateTime)) return string.Empty;
            return data?.ToString("yyyy-MM-dd");
        }

        /// <summary>
        /// A local or unspecified value is converted to UTC first, so UTC 1970-01-02 gives 86400.
        /// </summary>
        public static double DateTimeToUnixTimestamp(this DateTime dateTime) => (TimeZoneInfo.ConvertTimeToUtc(dateTime) -
               new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds;
        public static DateTime UnixTimeStampToDateTime(this double unixTimeStamp)
        {
            // Unix timestamp is seconds past epoch
            var dateTime = new DateTime(1970, 1, 1, 0, 0, 0, 0, System.DateTimeKind.Utc);
            // The result comes back in local time, so 86400 gives 1970-01-02 UTC shifted by the
            // local offset.
            dateTime = dateTime.AddSeconds(unixTimeStamp).ToLocalTime();
            return dateTime;
        }
        public static string ToDateSafeUSFormat(this DateTime source, DateTime valor_padrao = new DateTime())
        {
            try
            {
                return source.ToString("yyyy-MM-dd");
            }
            catch (Exception)
            {
                return valor_padrao.ToString("yyyy-MM-dd");
            }
        }

    }
}
