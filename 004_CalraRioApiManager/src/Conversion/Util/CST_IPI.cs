/*
 * Converts IPI tax situation codes between the numeric indexes 1 to 14 and their two-digit text,
 * and getCodigo reverses getCST. For example, getCST(10) gives "51" and getCodigo("51") gives 10.
 * The two methods fall back differently on unknown input.
 */
using System;

namespace CalraRio.ApiManager.Conversion.Util
{
    [System.Runtime.InteropServices.ComVisible(false)]
    public static class CST_IPI
    {
        /// <summary>
        /// Unlike the ICMS and PIS/COFINS tables, an out-of-range index returns null, so callers
        /// must handle a missing code.
        /// </summary>
        public static String getCST(long CodCST)
        {
            switch (CodCST)
            {
                case 1:
                    return "00";

                case 2:
                    return "49";

                case 3:
                    return "50";

                case 4:
                    return "99";

                case 5:
                    return "01";

                case 6:
                    return "02";

                case 7:
                    return "03";

                case 8:
                    return "04";

                case 9:
                    return "05";

                case 10:
                    return "51";

                case 11:
                    return "52";

                case 12:
                    return "53";

                case 13:
                    return "54";

                case 14:
                    return "55";

                default:
                    return null;
            }
        }

        public static int getCodigo(string CST)
        {
            // Unknown text, null included, gives 1, and "0" is read as "00". This means
            // getCodigo(getCST(99)) also gives 1.
            switch (CST)
            {
                case "00":
                case "0":
                    return 1;

                case "49":
                    return 2;

                case "50":
                    return 3;

                case "99":
                    return 4;

                case "01":
                    return 5;

                case "02":
                    return 6;

                case "03":
                    return 7;

                case "04":
                    return 8;

                case "05":
                    return 9;

                case "51":
                    return 10;

                case "52":
                    return 11;

                case "53":
                    return 12;

                case "54":
                    return 13;

                case "55":
                    return 14;

                default:
                    return 1;
            }
        }
    }
}
