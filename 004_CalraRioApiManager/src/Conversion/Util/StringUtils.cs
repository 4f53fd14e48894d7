/*
 * Extension methods that turn API text into numbers, booleans, dates and shortened strings without
 * throwing. Each returns the caller's default when the text is null, empty or unparsable; if no
 * default is given, that is 0, false, "0" or an empty DateTime. The numeric parsers use the
 * invariant culture, where the dot is the decimal mark and the comma a group separator.
 */
using System;
using System.Globalization;
using System.Linq;

namespace CalraRio.ApiManager.Conversion.Util
{
    public static class StringUtils
    {
        /// <summary>
        /// Decimal text must use a dot: "12.5" gives 12.5, but in "1,5" the comma is read as a
        /// group separator and the result is 15. Callers with comma decimals replace the comma
        /// first.
        /// </summary>
        public static decimal ToDecimalSafe(this string source, decimal valor_padrao = 0)
        {
            if (String.IsNullOrEmpty(source)) return valor_padrao;
            try
            {
                return decimal.Parse(source, System.Globalization.CultureInfo.InvariantCulture);
            }
            catch (Exception)
            {
                return valor_padrao;
            }
        }

        /// <summary>
        /// Accepts both Brazilian and dot-decimal text by rewriting it for the pt-BR culture. With
        /// a comma present, dots are thousands marks and are removed: "1.234,56" becomes "1234,56"
        /// and gives 1234.56. Without one, the dot becomes a comma: "12.5" becomes "12,5" and gives
        /// 12.5. That parse allows only a decimal point, so signed text fails it and reaches the
        /// invariant fallback, where "-5" gives -5.
        /// </summary>
        public static decimal ToDecimalSafeV2(this string source, decimal valor_padrao = 0)
        {
            if (String.IsNullOrEmpty(source)) return valor_padrao;
            try
            {
                string valor = source;
                string valor2 = valor;
                if (valor.Contains(","))
                {
                    valor  = valor.Replace(".", "");
                    valor2 = valor;
                }
                else 
                {
                    valor2 = valor.Replace(".", ",");
                }


                if (decimal.TryParse(valor2, System.Globalization.NumberStyles.AllowDecimalPoint, CultureInfo.GetCultureInfo("pt-BR"), out decimal result))
                {
                    return result;
                }

                return decimal.Parse(source, System.Globalization.CultureInfo.InvariantCulture);
            }
            catch (Exception)
            {
                return valor_padrao;
            }
        }

        public static String ToOnlyNumberSafe(this string source, String valor_padrao = "0")
        {
            if (String.IsNullOrEmpty(source)) return valor_padrao;
            try
            {
                // Keeps only digits: "(11) 98-7" gives "11987"; text with no digits returns the
                // default.
                string result = new string(source.Where(Char.IsDigit).ToArray());
                if (String.IsNullOrEmpty(result)) return valor_padrao;
                return result;
            }
            catch (Exception)
            {
                return valor_padrao;
            }
        }

        public static short ToShortSafe(this string source, short valor_padrao = 0)
        {
            if (String.IsNullOrEmpty(source)) return valor_padrao;
            try
            {
                // Out-of-range values also fall to the default: "40000" gives 0 here, as "-1" does
                // in ToUShortSafe.
                return short.Parse(source, System.Globalization.CultureInfo.InvariantCulture);
            }
            catch (Exception)
            {
                return valor_padrao;
            }
        }

        public static ushort ToUShortSafe(this string source, ushort valor_padrao = 0)
        {
            if (String.IsNullOrEmpty(source)) return valor_padrao;
            try
            {
                return ushort.Parse(source, System.Globalization.CultureInfo.InvariantCulture);
            }
            catch (Exception)
            {
                return valor_padrao;
            }
        }

        public static double ToDoubleSafe(this string source, double valor_padrao = 0)
        {
            if (String.IsNullOrEmpty(source)) return valor_padrao;
            try
            {
                return double.Parse(source, System.Globalization.CultureInfo.InvariantCulture);
            }
            catch (Exception)
            {
                return valor_padrao;
            }
        }

        public static int ToIntSafe(this string source, int valor_padrao = 0)
        {
            if (String.IsNullOrEmpty(source)) return valor_padrao;
            try
            {
                return int.Parse(source, System.Globalization.CultureInfo.InvariantCulture);
            }
            catch (Exception)
            {
                return valor_padrao;
            }
        }

        public static long ToLongSafe(this string source, long valor_padrao = 0)
        {
            if (String.IsNullOrEmpty(source)) return valor_padrao;
            try
            {
                return long.Parse(source, System.Globalization.CultureInfo.InvariantCulture);
            }
            catch (Exception)
            {
                return valor_padrao;
            }
        }

        public static bool ToBooleanSafe(this string source, bool valor_padrao = false)
        {
            if (String.IsNullOrEmpty(source)) return valor_padrao;
            try
            {
                // bool.Parse takes "true" or "False" in any letter case. After a FormatException
                // only "1" and "0" are mapped; "2" or "yes" return the default.
                return bool.Parse(source);
            }
            catch (FormatException)
            {
                if (IsNumeric(source))
                {
                    if (source == "1") return true;
                    if (source == "0") return false;
                }

                return valor_padrao;
            }
            catch (Exception)
            {
                return valor_padrao;
            }
        }

        public static bool IntToBooleanSafe(this string source, bool valor_padrao = false)
        {
            if (String.IsNullOrEmpty(source)) return valor_padrao;
            try
            {
                // Only "1" gives true. Any other non-empty text, "true" included, gives false
                // rather than the default, which applies only to null or empty input.
                if (IsNumeric(source))
                {
                    if (source == "1") return true;
                }

                return false;
            }
            catch (Exception)
            {
                return valor_padrao;
            }
        }

        public static DateTime ToDateTimeSafe(this string source, DateTime valor_padrao = new DateTime())
        {
            if (String.IsNullOrEmpty(source)) return valor_padrao;
            try
            {
                // DateTime.Parse reads with the current culture, so the same text can give
                // different dates under different settings; the default parameter is
                // DateTime.MinValue.
                return DateTime.Parse(source);
            }
            catch (Exception)
            {
                return valor_padrao;
            }
        }

        public static string ToStringLength(this string source, int maxLength)
        {
            String result = source;
            // Cuts text longer than maxLength: "abcdef" with 3 gives "abc". Null or empty text
            // comes back unchanged.
            if (!String.IsNullOrEmpty(source)) if (source.Length > maxLength) result = result.Substring(0, maxLength);
            if (String.IsNullOrEmpty(source)) return result;
            try
            {
                return result;
            }
            catch (Exception)
            {
                return result;
            }
        }

        private static bool IsNumeric(string value)
        {
            // char.IsNumber accepts any Unicode number, and an empty string passes. Callers reject
            // empty input first and then compare with "1" or "0" exactly.
            return value.All(char.IsNumber);
        }
    }
}
