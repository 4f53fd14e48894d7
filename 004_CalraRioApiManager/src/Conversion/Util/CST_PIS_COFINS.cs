/*
 * Converts PIS/COFINS tax situation codes between the numeric indexes 1 to 33 and their two-digit
 * text. getCodigo reverses getCST for every index. It also takes codes 1 to 9 without the leading
 * zero, so "6" and "06" both give 5. Unknown input falls back on both sides: getCST gives "00",
 * which getCodigo then reads as 1.
 */
using System;

namespace CalraRio.ApiManager.Conversion.Util
{
    [System.Runtime.InteropServices.ComVisible(false)]
    public static class CST_PIS_COFINS
    {
        /// <summary>
        /// Indexes 5 to 8 are not in code order: 5 gives "06", 6 "07", 7 "08" and 8 "05". The code
        /// therefore cannot be derived from its index by arithmetic.
        /// </summary>
        public static String getCST(long CodCST)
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

                default:
                    // No index from 1 to 33 produces "00", so here it marks an out-of-range input.
                    return "00";
            }
        }

        public static int getCodigo(string CST)
        {
            switch (CST)
            {
                case "01":
                case "1":
                    return 1;

                case "02":
                case "2":
                    return 2;

                case "03":
                case "3":
                    return 3;

                case "04":
                case "4":
                    return 4;

                case "06":
                case "6":
                    return 5;

                case "07":
                case "7":
                    return 6;

                case "08":
                case "8":
                    return 7;

                // "05" and "5" map to 8, matching the out-of-order entry in getCST.
                case "05":
                case "5":
                    return 8;

                case "09":
                case "9":
                    return 9;

                // From "99" on, only the two-digit form is accepted, so "99" gives 10 but a bare
                // "10" falls to the default of 1.
                case "99":
                    return 10;

                case "49":
                    return 11;

                case "50":
                    return 12;

                case "51":
                    return 13;

                case "52":
                    return 14;

                case "53":
                    return 15;

                case "54":
                    return 16;

                case "55":
                    return 17;

                case "56":
                    return 18;

                case "60":
                    return 19;

                case "61":
                    return 20;

                case "62":
                    return 21;

                case "63":
                    return 22;

                case "64":
                    return 23;

                case "65":
                    return 24;

                case "66":
                    return 25;

                case "67":
                    return 26;

                case "70":
                    return 27;

                case "71":
                    return 28;

                case "72":
                    return 29;

                case "73":
                    return 30;

                case "74":
                    return 31;

                case "75":
                    return 32;

                case "98":
                    return 33;

                // Unknown text, null included, gives 1, the index of "01".
                default:
                    return 1;
            }
        }
    }
}
