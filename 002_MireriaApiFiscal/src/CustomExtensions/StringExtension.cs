/*
 * String and decimal helpers for fiscal data: keeping only digits, slicing 14 characters out of a
 * 44-character key, and formatting a decimal with two places and a dot separator.
 */
using System;

namespace CustomExtensions
{
    public static class StringExtension
    {
        public static string GetApenasNumeros(this string str)
        {
            str = str == null ? String.Empty : str;
            char[] chars = str.ToCharArray();
            string lRetorno = string.Empty;
            short lNumero;
            foreach (char c in chars)
            {
                if (short.TryParse(c.ToString(), out lNumero))
                    lRetorno += c.ToString();
            }
            return lRetorno;
        }

        public static string GetCNPJFromChNFe(this string str)
        {
            if (str == null || str.Length != 44)
                return "";

            // Takes 14 characters from index 6, that is positions 7 to 20.
            string cnpj = str.Substring(6, 14);
            return cnpj;
        }

        public static string ToFormatoDecimal2NFe(this decimal dec)
        {
            // "0.00" follows the current culture, so a comma separator is turned into a dot: 12.5
            // gives "12.50".
            return dec.ToString("0.00").Replace(",", ".");
        }
    }
}
