/*
 * Maps an internal index from 1 to 33 to the two-digit tax-situation code used for both PIS and
 * COFINS, with a fixed fallback for anything else.
 */
using System;

namespace SAT.Api.TabelasUteis
{
    public static class CST_PIS_COFINS
    {
        /// <summary>
        /// The mapping is not in numeric order: 4 gives "04", but 5 gives "06" and 8 gives "05",
        /// and 10 gives "99" before 11 resumes at "49". Unlike the ICMS table, no listed index
        /// produces the default "00", so a caller can read "00" as an index outside 1–33, such as
        /// 0, 34 or a negative.
        /// </summary>
        public static String getCST(Int64 CodCST)
        {
            switch (CodCST)
            {
                case 1:
                    return "01";
                case 2:
                    return "02";
                case 3:
                    return "03";
                case 4:
                    return "04";
                case 5:
                    return "06";
                case 6:
                    return "07";
                case 7:
                    return "08";
                case 8:
                    return "05";
                case 9:
                    return "09";
                case 10:
                    return "99";
                case 11:
                    return "49";
                case 12:
                    return "50";
                case 13:
                    return "51";
                case 14:
                    return "52";
                case 15:
                    return "53";
                case 16:
                    return "54";
                case 17:
                    return "55";
                case 18:
                    return "56";
                case 19:
                    return "60";
                case 20:
                    return "61";
                case 21:
                    return "62";
                case 22:
                    return "63";
                case 23:
                    return "64";
                case 24:
                    return "65";
                case 25:
                    return "66";
                case 26:
                    return "67";
                case 27:
                    return "70";
                case 28:
                    return "71";
                case 29:
                    return "72";
                case 30:
                    return "73";
                case 31:
                    return "74";
                case 32:
                    return "75";
                case 33:
                    return "98";
                // Every result, the default included, is exactly two characters, so it fits a
                // fixed two-digit field without padding.
                default:
                    return "00";
            }
        }
    }
}
