/*
 * Translates ICMS CST strings to and from an index from 1 to 21, picks a short rate code for each
 * string code, and chooses the rate for a fiscal link. getCST and getCodigo are inverses over 1 to
 * 21. GetCST repeats getCodigo with a ushort result. Unknown input falls back to the first entry
 * ("00" or 1), so a bad value silently becomes the first code instead of failing.
 */
using Mireria.Configuracao;
using DorvoTia.Lib.Models;

namespace DorvoTia.Lib.Helpers.Conversions.Util
{
    public static class CST_ICMS
    {
        /// <summary>
        /// Cases pair a two-digit code with a three-digit one that shares its result; for example,
        /// "40" and "103" both give "II". Any other string, null included, gives "01".
        /// </summary>
        public static string getAliquotaCodigo(string CodCST)
        {
            switch (CodCST)
            {
                case "00":
                case "102":
                    return "01";
                case "60":
                case "500":
                    return "FF";
                case "40":
                case "103":
                    return "II";
                case "41":
                case "400":
                    return "NN";
                case "300":
                    // Only "300" depends on runtime state: it gives "II" while
                    // MireriaConfig.SAT_Ativado is true and "01" otherwise.
                    return MireriaConfig.SAT_Ativado ? "II" : "01";
                default:
                    return "01";
            }
        }
        /// <summary>
        /// Maps index 1–21 to its string code. For example, 15 gives "300", which getCodigo turns
        /// back into 15.
        /// </summary>
        public static string getCST(long CodCST)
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
            }
            // Out-of-range indices, zero and negatives included, give "00", the same as index 1.
            return "00";
        }
        public static int getCodigo(string CST)
        {
            switch (CST)
            {
                case "00":
                // "0" is accepted as an alias of "00", so getCST(getCodigo("0")) returns "00".
                case "0":
                    return 1;
                case "10":
                    return 2;
                case "40":
                    return 3;
                case "20":
                    return 4;
                case "41":
                    return 5;
                case "50":
                    return 6;
                case "51":
                    return 7;
                case "60":
                    return 8;
                case "70":
                    return 9;
                case "90":
                    return 10;
                case "30":
                    return 11;
                case "101":
                    return 12;
                case "102":
                    return 13;
                case "103":
                    return 14;
                case "300":
                    return 15;
                case "400":
                    return 16;
                case "201":
                    return 17;
                case "202":
                    return 18;
                case "203":
                    return 19;
                case "500":
                    return 20;
                case "900":
                    return 21;
                default:
                    // Unknown codes map to 1, so getCST reads them back as "00".
                    return 1;
            }
        }
        /// <summary>
        /// Shifts index 1–6 down by one to 0–5. Anything else gives 4, the same as index 5.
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
        /// <summary>
        /// Same table as getCodigo but returning ushort and without the "0" alias. "0" falls to the
        /// default and still gives 1.
        /// </summary>
        public static ushort GetCST(string cst)
        {
            switch (cst)
            {
                case "00":
                    return 1;
                case "10":
                    return 2;
                case "40":
                    return 3;
                case "20":
                    return 4;
                case "41":
                    return 5;
                case "50":
                    return 6;
                case "51":
                    return 7;
                case "60":
                    return 8;
                case "70":
                    return 9;
                case "90":
                    return 10;
                case "30":
                    return 11;
                case "101":
                    return 12;
                case "102":
                    return 13;
                case "103":
                    return 14;
                case "300":
                    return 15;
                case "400":
                    return 16;
                case "201":
                    return 17;
                case "202":
                    return 18;
                case "203":
                    return 19;
                case "500":
                    return 20;
                case "900":
                    return 21;
                default:
                    return 1;
            }
        }
        /// <summary>
        /// Returns the link's ICMS rate as a decimal. Only when that rate is zero and
        /// regimeTributario is 1 is it replaced by 18.
        /// </summary>
        public static decimal GetAliquotaIcms(VinculoFiscalApiModel vinculo_fiscal, int regimeTributario)
        {
            if (vinculo_fiscal.icms_normal_aliquota.ToDecimalSafe(0) == decimal.Parse("0"))
            {
                // Example: a zero rate with regime 1 gives 18. The same rate with regime 2, 3 or
                // any other value gives 0.
                switch (regimeTributario)
                {
                    case 1:
                        return 18;
                    case 2:
                        return vinculo_fiscal.icms_normal_aliquota.ToDecimalSafe(0);
                    case 3:
                        return vinculo_fiscal.icms_normal_aliquota.ToDecimalSafe(0);
                    default:
                        return vinculo_fiscal.icms_normal_aliquota.ToDecimalSafe(0);
                }
            }
            else
            {
                // A non-zero rate is returned unchanged, whatever the regime.
                return vinculo_fiscal.icms_normal_aliquota.ToDecimalSafe(0);
            }
        }
    }
}
