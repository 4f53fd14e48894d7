// Stand-in for the ValidadorCodigoBarras library, which no registry here serves: only the member that
// 003_Mireria (ValidaFormato.GTIN) calls. IsValidGtin checks a GTIN-8/12/13/14 by its GS1 check digit.
using System.Linq;

namespace ValidadorCodigoBarras
{
    public static class BarcodeHelper
    {
        /// <summary>True when the code is 8, 12, 13 or 14 digits and its last digit is the GS1 check digit of the others.</summary>
        public static bool IsValidGtin(string code)
        {
            if (code == null || !(code.Length == 8 || code.Length == 12 || code.Length == 13 || code.Length == 14) || !code.All(char.IsDigit))
                return false;
            // From the rightmost digit before the check digit, weights 3, 1, 3, 1...
            int soma = 0;
            for (int i = code.Length - 2, peso = 3; i >= 0; i--, peso = 4 - peso)
                soma += (code[i] - '0') * peso;
            return (10 - soma % 10) % 10 == code[code.Length - 1] - '0';
        }
    }
}
