/*
 * Converts a two-digit numeric state code string into the two-letter abbreviation of the Brazilian
 * state, or returns null when the code is not in the table.
 */
using System;

namespace SAT.Api.TabelasUteis
{
    public class CodigoUF
    {
        /// <summary>
        /// Matching is exact string equality, so "35" gives "SP" but "035" or " 35" falls to
        /// default, and a null argument also reaches default. Every miss returns null, so callers
        /// must check the result before using it.
        /// </summary>
        public static String getCodigoUF(String CodigoUF)
        {

            switch (CodigoUF)
            {
                case "11":
                    return "RO";
                case "12":
                    return "AC";
                case "13":
                    return "AM";
                case "14":
                    return "RR";
                case "15":
                    return "PA";
                case "16":
                    return "AP";
                case "17":
                    return "TO";
                case "21":
                    return "MA";
                case "22":
                    return "PI";
                case "23":
                    return "CE";
                case "24":
                    return "RN";
                case "25":
                    return "PB";
                case "26":
                    return "PE";
                case "27":
                    return "AL";
                case "28":
                    return "SE";
                case "29":
                    return "BA";
                case "31":
                    return "MG";
                case "32":
                    return "ES";
                case "33":
                    return "RJ";
                case "35":
                    return "SP";
                case "41":
                    return "PR";
                case "42":
                    return "SC";
                case "43":
                    return "RS";
                case "50":
                    return "MS";
                case "51":
                    return "MT";
                case "52":
                    return "GO";
                case "53":
                    return "DF";
                // Code 99 maps to "EX", the one entry that is not a state abbreviation. The other
                // 27 entries are the 26 states and the Federal District (DF).
                case "99":
                    return "EX";
                default:
                    return null;
            }

        }
    }
}
