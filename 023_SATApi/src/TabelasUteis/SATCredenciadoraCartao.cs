/*
 * Looks up the three-digit card credenciadora code assigned to a company CNPJ, with a fixed
 * fallback code when the CNPJ is not in the table.
 */
using System;

namespace SAT.Api.TabelasUteis
{
    public class SATCredenciadoraCartao
    {
        /// <summary>
        /// The key must be the bare 14-digit CNPJ string. A value with dots, slash or dash, or one
        /// whose leading zeros were dropped after being stored as a number, will not match and
        /// returns "999". Matching covers all 14 digits, branch and check digits included, so two
        /// branches of one company are separate keys and each needs its own case.
        /// </summary>
        public static String getCodigoCredenciadora(String CNPJCredenciadora)
        {
            // The 34 entries give codes 001 to 034 in listing order with no gaps. A CNPJ can
            // appear only once, because C# rejects a repeated case label.
            switch (CNPJCredenciadora)
            {
                case "03106213000190":
                    return "001";
                case "03106213000271":
                    return "002";
                case "60419645000195":
                    return "003";
                case "62421979000129":
                    return "004";
                case "58160789000128":
                    return "005";
                case "07679404000100":
                    return "006";
                case "17351180000159":
                    return "007";
                case "04627085000193":
                    return "008";
                case "01418852000166":
                    return "009";
                case "03766873000106":
                    return "010";
                case "03722919000187":
                    return "011";
                case "01027058000191":
                    return "012";
                case "03529067000106":
                    return "013";
                case "71225700000122":
                    return "014";
                case "03506307000157":
                    return "015";
                case "04432048000120":
                    return "016";
                case "07953674000150":
                    return "017";
                case "03322366000175":
                    return "018";
                case "03012230000169":
                    return "019";
                case "03966317000175":
                    return "020";
                case "00163051000134":
                    return "021";
                case "43180355000112":
                    return "022";
                case "00904951000195":
                    return "023";
                case "33098658000137":
                    return "024";
                case "01425787000104":
                    return "025";
                case "90055609000150":
                    return "026";
                case "03007699000100":
                    return "027";
                case "00122327000136":
                    return "028";
                case "69034668000156":
                    return "029";
                case "60114865000100":
                    return "030";
                case "51427102000471":
                    return "031";
                case "47866934000174":
                    return "032";
                case "00604122000197":
                    return "033";
                case "61071387000161":
                    return "034";
                // Unknown CNPJs and null both return "999", so that value marks any credenciadora
                // outside the table.
                default:
                    return "999";
            }

        }
    }
}
