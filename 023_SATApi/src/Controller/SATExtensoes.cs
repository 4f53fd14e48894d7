using System;
using System.Globalization;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;

namespace SAT.Api.Controller
{
    /// <summary>
    /// Text and number helpers for the XML sent to the device; 024 uses SomenteNumeros too.
    /// </summary>
    public static class SATExtensoes
    {
        /// <summary>
        /// The value with the given decimals and a dot, as the CF-e layout writes numbers. A
        /// TotalDigitos above 0 zero-pads the integer part to TotalDigitos - CasasDecimais digits
        /// (14.01 with (2, 4) gives "14.01", 1.05 gives "01.05").
        /// </summary>
        public static string FormatarDecimal(this decimal Valor, int CasasDecimais, int TotalDigitos)
        {
            string Formato = (TotalDigitos > CasasDecimais ? new string('0', TotalDigitos - CasasDecimais) : "0")
                + (CasasDecimais > 0 ? "." + new string('0', CasasDecimais) : "");
            return Valor.ToString(Formato, CultureInfo.InvariantCulture);
        }

        /// <summary>
        /// The text without accents (ç becomes c); null stays null.
        /// </summary>
        public static string RemoverAcentos(this string Texto)
        {
            if (Texto == null) return null;
            string Decomposto = Texto.Normalize(NormalizationForm.FormD);
            return new string(Decomposto.Where(c => CharUnicodeInfo.GetUnicodeCategory(c) != UnicodeCategory.NonSpacingMark).ToArray())
                .Normalize(NormalizationForm.FormC);
        }

        /// <summary>
        /// Null for an empty or blank text, so the element stays out of the XML.
        /// </summary>
        public static string ToStringNuloSeVazio(this string Texto)
        {
            return string.IsNullOrWhiteSpace(Texto) ? null : Texto;
        }

        /// <summary>
        /// Only the digits of the text; null stays null.
        /// </summary>
        public static string SomenteNumeros(this string Texto)
        {
            return Texto == null ? null : Regex.Replace(Texto, "[^0-9]", "");
        }

        /// <summary>
        /// Split into at most Limite parts; the last keeps any further separators.
        /// </summary>
        public static string[] SplitLimitado(this string Texto, char Separador, int Limite)
        {
            return Texto.Split(new[] { Separador }, Limite);
        }
    }
}
