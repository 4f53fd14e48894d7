/*
 * Translates ICMS tax situation codes between the numeric indexes 1 to 21 and their text form, and
 * maps a text code to a two-letter code. getCST and getCodigo are inverses over 1 to 21: getCST(8)
 * gives "60" and getCodigo("60") gives 8. On unknown input both fall back to their first entry,
 * "00" or 1, so a bad value reads as index 1 without any error. getAliquotaCodigo and
 * getModalidadeBase are separate lookups and share nothing with the other two.
 */
using System;

namespace CalraRio.ApiManager.Conversion.Util
{
    /// <summary>
    /// ComVisible(false) keeps this class out of COM exposure.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public static class CST_ICMS
    {
        /// <summary>
        /// Expects the text form that getCST returns. Codes map in pairs: "00" and "102" give "01",
        /// "60" and "500" give "FF", "40" and "103" give "II", "41" and "400" give "NN". Any other
        /// text, "10" or "90" for example, gives "01".
        /// </summary>
        public static String getAliquotaCodigo(String CodCST)
        {
            switch (CodCST)
            {
                case "00":
                    return "01";

                case "60":
                    return "FF";

                case "40":
                    return "II";

                case "41":
                    return "NN";

                case "102":
                    return "01";

                case "500":
                    return "FF";

                case "103":
                    return "II";

                case "300":
                    // "300" is the only code that depends on configuration: with
                    // MireriaConfig.SAT_Ativado it gives "II", otherwise "01".
                    if (Mireria.Configuracao.MireriaConfig.SAT_Ativado)
                    {
                        return "II";
                    }
                    else
                    {
                        return "01";
                    }

                case "400":
                    return "NN";

                default:
                    return "01";
            }
        }

        /// <summary>
        /// Index 0, 22 or any other out-of-range value returns "00", the same text as index 1.
        /// </summary>
        public static String getCST(long CodCST)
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

        public static int getCodigo(string CST)
        {
            // Starts at 1, so text that matches no case, null included, returns 1.
            int CodCST = 1;
            switch (CST)
            {
                case "00":
                // "0" is accepted alongside "00"; no other code has a short form, so "4" falls
                // through to 1.
                case "0":
                    CodCST = 1;
                    break;

                case "10":
                    CodCST = 2;
                    break;

                case "40":
                    CodCST = 3;
                    break;

                case "20":
                    CodCST = 4;
                    break;

                case "41":
                    CodCST = 5;
                    break;

                case "50":
                    CodCST = 6;
                    break;

                case "51":
                    CodCST = 7;
                    break;

                case "60":
                    CodCST = 8;
                    break;

                case "70":
                    CodCST = 9;
                    break;

                case "90":
                    CodCST = 10;
                    break;

                case "30":
                    CodCST = 11;
                    break;

                case "101":
                    CodCST = 12;
                    break;

                case "102":
                    CodCST = 13;
                    break;

                case "103":
                    CodCST = 14;
                    break;

                case "300":
                    CodCST = 15;
                    break;

                case "400":
                    CodCST = 16;
                    break;

                case "201":
                    CodCST = 17;
                    break;

                case "202":
                    CodCST = 18;
                    break;

                case "203":
                    CodCST = 19;
                    break;

                case "500":
                    CodCST = 20;
                    break;

                case "900":
                    CodCST = 21;
                    break;
            }

            return CodCST;
        }

        /// <summary>
        /// Shifts indexes 1 to 6 down by one, giving 0 to 5; anything else, 0 and 7 included, gives
        /// 4, the same as index 5.
        /// </summary>
        public static int getModalidadeBase(long CodModalidade)
        {
            switch (CodModalidade)
            {
                case 1:
                    return 0;

                case 2:
                    return 1;

                case 3:
                    return 2;

                case 4:
                    return 3;

                case 5:
                    return 4;

                case 6:
                    return 5;

                default:
                    return 4;
            }
        }
    }
}
