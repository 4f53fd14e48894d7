/*
 * Extension helpers that turn nullable numbers and loose text into strings or values. Most of them
 * take a switch that picks null or a default when the input is missing. The decimal formatters
 * write fixed-point text with the requested number of places and swap any comma for a dot, so a
 * culture such as pt-BR gives the same text as the invariant one. The parsers return null, or zero
 * when ZeroSeNulo is set, for null or empty text; otherwise they defer to Convert, which throws on
 * malformed text.
 */
using System;
using System.Text.RegularExpressions;
using NFeManager.API.Controllers;

namespace NFeManager.Integracao.Commom
{
    public static class Extensions
    {
        public static string SomenteNumeros(this string src)
        {

            if (src != null)
            {
                // In .NET, \d also matches non-ASCII Unicode digits, so those survive; every other
                // character is removed, so "12.345-6" becomes "123456".
                Regex rgx = new Regex("[^\\d]");
                return rgx.Replace(src, "");
            }
            else
                return src;
        }

        public static string XML_Organizado(this string XML)
        {
            return XmlController.PrettyXml(XML);
        }

        public static string DecimalToStringNFeSafe(this decimal? valor, int QtdCasasDecimais = 2, bool NuloSeNulo = true, bool NuloSeZero = false)
        {
            if (!valor.HasValue)
                return NuloSeNulo ? null : "0.00";

            if (valor == 0 && NuloSeZero)
                return null;

            decimal retorno = Convert.ToDecimal(valor);
            // The "F" format emits no group separators, so the only possible comma is the decimal
            // one: 1234.5 with two places under pt-BR gives "1234,50", which is returned as
            // "1234.50".
            return retorno.ToString("F" + QtdCasasDecimais.ToString()).Replace(",", ".");

        }

        public static string DecimalToStringNFeRoundSafe(this decimal? valor, int QtdCasasDecimais = 2, bool NuloSeNulo = true, bool NuloSeZero = false)
        {
            if (!valor.HasValue)
                return NuloSeNulo ? null : "0.00";

            if (valor == 0 && NuloSeZero)
                return null;

            // Rounding is explicit and away from zero, so 2.345 with two places becomes 2.35
            // before formatting.
            decimal retorno = Math.Round(Convert.ToDecimal(valor), QtdCasasDecimais, MidpointRounding.AwayFromZero);
            return retorno.ToString("F" + QtdCasasDecimais.ToString()).Replace(",", ".");

        }

        public static string DecimalToStringNFeSafe(this decimal valor, int QtdCasasDecimais = 2)
        {
            return valor.ToString("F" + QtdCasasDecimais.ToString()).Replace(",", ".");

        }

        public static string IntToStringSafe(this uint? valor, bool NuloSeNulo = true)
        {

            if (!valor.HasValue)
                return NuloSeNulo ? null : "0";

            return Convert.ToUInt32(valor).ToString();
        }

        public static string TratarStringVazia(this string src)
        {
            if (
                string.IsNullOrEmpty(src) ||
                string.IsNullOrWhiteSpace(src)
                )
                return null;
            else
                return src;
        }

        public static decimal? DoubleToDecimalSafe(this double? valor, bool ZeroSeNulo = false)
        {
            if (!valor.HasValue)
                return ZeroSeNulo ? new decimal?(0) : new decimal?();

            return new decimal?(Convert.ToDecimal(valor));
        }

        public static decimal? ToDecimalSafe(this string valor, bool ZeroSeNulo = false)
        {
            if (string.IsNullOrEmpty(valor))
                return ZeroSeNulo ? new decimal?(0) : new decimal?();

            return new decimal?(Convert.ToDecimal(valor));
        }

        public static decimal ToDecimalSafe(this decimal? valor, int QtdCasasDecimais)
        {
            if (!valor.HasValue)
                return 0;

            // Math.Round here uses its default midpoint rule, to even, so 2.345 with two places
            // gives 2.34, unlike DecimalToStringNFeRoundSafe.
            return Math.Round(Convert.ToDecimal(valor), QtdCasasDecimais);
        }

        public static uint? ToUInt32Safe(this string valor, bool ZeroSeNulo = false)
        {
            if (string.IsNullOrEmpty(valor))
                return ZeroSeNulo ? new uint?(0) : new uint?();

            // Negative or too-large numbers throw OverflowException, and non-numeric text throws
            // FormatException.
            return new uint?(Convert.ToUInt32(valor));
        }

        public static string ValidacaoIE(this string valor)
        {
            if (string.IsNullOrEmpty(valor))
                return null;

            if (string.IsNullOrEmpty(valor.SomenteNumeros()))
                return null;

            if (Regex.Matches(valor, "[a-zA-Z]").Count > 0)
                return null;

            // Length counts the raw input, punctuation included: "12.345.678/9012-34" has 18
            // characters and yields null, while "123.456.789" passes and returns "123456789".
            if (valor.Length < 2 || valor.Length > 14)
                return null;

            return valor.SomenteNumeros();
        }

    }
}
