/*
 * Translates an internal numeric index into the ICMS tax-situation code string. The index order is
 * its own and does not follow the numeric order of the codes, and any unlisted index falls back to
 * a default.
 */
using System;

namespace SAT.Api.TabelasUteis
{
    public static class CST_ICMS
    {
        /// <summary>
        /// Indexes 1 to 11 give two-digit codes and 12 to 21 give three-digit Simples Nacional
        /// codes; for example 3 returns "40" while 4 returns "20". Any other value, including 0 or
        /// a negative, returns "00", the same string as index 1.
        /// </summary>
        public static String getCST (Int64 CodCST)
        {
            switch (CodCST)
            {
                case 1:
                    return "00";
                case 2:
                    return "10";
                case 3:
                    return "40";
                case 4:
                    return "20";
                case 5:
                    return "41";
                case 6:
                    return "50";
                case 7:
                    return "51";
                case 8:
                    return "60";
                case 9:
                    return "70";
                case 10:
                    return "90";
                case 11:
                    return "30";
                case 12:
                    return "101";
                case 13:
                    return "102";
                case 14:
                    return "103";
                case 15:
                    return "300";
                case 16:
                    return "400";
                case 17:
                    return "201";
                case 18:
                    return "202";
                case 19:
                    return "203";
                case 20:
                    return "500";
                case 21:
                    return "900";
                default:
                    return "00";
            }
        }
    }
}
