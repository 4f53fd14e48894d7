/*
 * Adds a Left extension that returns at most the first maxLength characters of a string.
 */
using System;

namespace AutoUpdaterDotNET.Util
{
    public static class StringExtensions
    {
        public static string Left(this string value, int maxLength)
        {
            if (string.IsNullOrEmpty(value))
                return value;

            // A negative length counts as positive, so Left("abcdef", -3) gives "abc".
            maxLength = Math.Abs(maxLength); 

            return (value.Length <= maxLength ? value : value.Substring(0, maxLength));
        }

    }
}
