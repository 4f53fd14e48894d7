/*
 * Format validators for Brazilian fiscal data: CNPJ and CPF check-digit verification, GTIN barcode
 * length and range checks, and a strict JSON parse helper. The CNPJ and CPF checks strip
 * punctuation, require a numeric string, and then recompute both check digits with modulo-11
 * weighted sums. They compare the result with the last two characters. GTIN range validation takes
 * the prefix from GetPrefixoGtin and looks it up in ranges deserialized into FaixaGtin objects
 * from the embedded FAIXA_GTIN resource.
 */
using Newtonsoft.Json;
using Mireria.DataManager.CustomExtensions;
using Mireria.ApiFiscalNFeManager.Properties;
using System;
using System.Collections.Generic;
using System.IO;

namespace Mireria.ApiFiscalNFeManager.Util
{
    public class ValidaFormato
    {
        /// <summary>
        /// Null or empty input returns false before any parsing; the slicing below assumes 14
        /// digits remain after stripping.
        /// </summary>
        public static bool CNPJ(string CGC)
        {
            if (CGC == null)
                return false;
            else if (CGC == string.Empty)
                return false;

            // Dots, slashes and dashes are removed so that a formatted value like
            // "12.345.678/0001-95" is reduced to its digits.
            CGC = CGC.Replace(".", string.Empty);
            CGC = CGC.Replace("/", string.Empty);
            CGC = CGC.Replace("-", string.Empty);

            if (!Microsoft.VisualBasic.Information.IsNumeric(CGC))
                return false;

            Int64 iSoma = 0;
            Int64 iSoma1 = 0;
            Int64 iSoma2 = 0;
            int iResto = 0;

            int iValor = 0;
            int iResult = 0;
            int iPeso = 0;
            Int64 iQtde;
            int iP;
            int iDigito;
            int iD;
            string sWC;
            string sWD;
            string sWF;
            string sWDF;

            iSoma = 0;
            iSoma1 = 0;
            iSoma2 = 0;
            iValor = 0;
            iResult = 0;

            // sWC keeps the two check digits; sWD becomes digits 5 to 12 (the last four of the
            // first eight plus the first four of the last six).
            sWC = Microsoft.VisualBasic.Strings.Right(CGC, 2);
            sWD = Microsoft.VisualBasic.Strings.Left(CGC, 8);
            sWDF = Microsoft.VisualBasic.Strings.Right(CGC, 6);
            sWDF = Microsoft.VisualBasic.Strings.Left(sWDF, 4);
            sWD = Microsoft.VisualBasic.Strings.Right(sWD, 4) + sWDF;

            // Right(sWD, iPeso-1) followed by Left(…,1) walks the digits from right to left, so
            // digit 12 gets weight 2 and digit 5 gets weight 9.
            for (iPeso = 2; iPeso <= 9; iPeso++)
            {
                sWF = Microsoft.VisualBasic.Strings.Right(sWD, iPeso - 1);
                iValor = int.Parse(Microsoft.VisualBasic.Strings.Left(sWF, 1));
                iResult = iValor * iPeso;
                iSoma1 += iResult;
            }

            // Digits 1 to 4 continue the weighting: digit 4 gets 2 and digit 1 gets 5, completing
            // the 5,4,3,2,9,8,7,6,5,4,3,2 pattern over the first twelve digits.
            sWD = Microsoft.VisualBasic.Strings.Left(CGC, 4);
            for (iPeso = 2; iPeso <= 5; iPeso++)
            {
                sWF = Microsoft.VisualBasic.Strings.Right(sWD, iPeso - 1);
                iValor = int.Parse(Microsoft.VisualBasic.Strings.Left(sWF, 1));
                iResult = iValor * iPeso;
                iSoma2 += iResult;
            }

            iSoma = iSoma1 + iSoma2;
            // Integer division here means result is already whole, e.g. 102/11 = 9, so 9*11 = 99
            // and the remainder is 3.
            double result = iSoma / 11;

            iQtde = System.Convert.ToInt64(Microsoft.VisualBasic.Conversion.Int(result) * 11);
            iResto = System.Convert.ToInt32(iSoma - iQtde);

            // A remainder of 0 or 1 gives digit 0; otherwise it gives 11 minus the remainder, e.g.
            // a remainder of 3 gives 8.
            if (iResto == 0 || iResto == 1)
            {
                iDigito = 0;
            }
            else
            {
                iDigito = 11 - iResto;
            }

            iSoma = 0;
            iSoma1 = 0;
            iSoma2 = 0;
            iValor = 0;
            iResult = 0;
            // The second digit weighs digits 6 to 12 plus the first check digit (weights 2 to 9
            // from the right), then digits 1 to 5 with weights 2 to 6.
            sWD = Microsoft.VisualBasic.Strings.Left(CGC, 8);
            sWDF = Microsoft.VisualBasic.Strings.Right(CGC, 6);
            sWDF = Microsoft.VisualBasic.Strings.Left(sWDF, 4);
            sWD = Microsoft.VisualBasic.Strings.Right(sWD, 3) + sWDF + iDigito.ToString();

            for (iPeso = 2; iPeso <= 9; iPeso++)
            {
                sWF = Microsoft.VisualBasic.Strings.Right(sWD, iPeso - 1);
                iValor = int.Parse(Microsoft.VisualBasic.Strings.Left(sWF, 1));
                iResult = iValor * iPeso;
                iSoma1 += iResult;
            }

            sWD = Microsoft.VisualBasic.Strings.Left(CGC, 5);

            for (iPeso = 2; iPeso <= 6; iPeso++)
            {
                sWF = Microsoft.VisualBasic.Strings.Right(sWD, iPeso - 1);
                iValor = int.Parse(Microsoft.VisualBasic.Strings.Left(sWF, 1));
                iResult = iValor * iPeso;
                iSoma2 += iResult;
            }

            iSoma = iSoma1 + iSoma2;

            result = iSoma / 11;
            iQtde = Int64.Parse((Microsoft.VisualBasic.Conversion.Int(result) * 11).ToString());
            iResto = System.Convert.ToInt32(iSoma - iQtde);

            if (iResto == 0 || iResto == 1)
            {
                iP = 0;
            }
            else
            {
                iP = 11 - iResto;
            }

            sWF = (iDigito.ToString() + iP.ToString()).ToString();
            sWDF = sWF;

            // Both computed digits are joined as text and compared with the last two input
            // characters, so "9" and "5" must match "95".
            if (sWDF == sWC)
                return true;
            else
                return false;
        }

        /// <summary>
        /// Validates a CPF by recomputing its two modulo-11 check digits from the first nine
        /// digits.
        /// </summary>
        public static bool CPF(string CPFs)
        {
            if (CPFs != null)
            {
                // Slashes, dashes and dots are removed with binary (case-sensitive) comparison
                // across the whole string.
                CPFs = Microsoft.VisualBasic.Strings.Replace(Microsoft.VisualBasic.Strings.Replace(Microsoft.VisualBasic.Strings.Replace(CPFs, "/", "", 1, -1, Microsoft.VisualBasic.CompareMethod.Binary), "-", "", 1, -1, Microsoft.VisualBasic.CompareMethod.Binary), ".", "", 1, -1, Microsoft.VisualBasic.CompareMethod.Binary);
            }

            // Verifica se há algum valor diferente de números
            if (CPFs == null || CPFs.Length == 14)
                return false;
            else if (!Microsoft.VisualBasic.Information.IsNumeric(CPFs))
                return false;

            Int64 iSoma = 0;
            int iResto = 0;

            int iValor = 0;
            int iResult = 0;
            int iPeso = 0;
            Int64 iQtde;
            int iDigito;
            string sCPF;
            string sCPFF;
            string sWF;
            string sWDF;

            iSoma = 0;
            iValor = 0;
            iResult = 0;

            // sCPF holds the nine base digits and sCPFF the two check digits to compare against.
            sCPF = Microsoft.VisualBasic.Strings.Left(CPFs, 9);
            sCPFF = Microsoft.VisualBasic.Strings.Right(CPFs, 2);

            // Weights run 2 to 10 from the rightmost base digit leftward, so digit 9 is multiplied
            // by 2 and digit 1 by 10.
            for (iPeso = 2; iPeso <= 10; iPeso++)
            {
                sWF = Microsoft.VisualBasic.Strings.Right(sCPF, iPeso - 1);
                iValor = int.Parse(Microsoft.VisualBasic.Strings.Left(sWF, 1));
                iResult = iValor * iPeso;
                iSoma += iResult;
            }

            // Decimal division followed by Int truncation yields the quotient, e.g. 210/11 → 19,
            // 19*11 = 209, remainder 1, digit 0.
            var dIntCpf = (decimal)iSoma / 11;
            iQtde = System.Convert.ToInt64(Microsoft.VisualBasic.Conversion.Int(dIntCpf) * 11);
            iResto = System.Convert.ToInt32(iSoma - iQtde);

            if (iResto == 0 || iResto == 1)
            {
                iDigito = 0;
            }
            else
            {
                iDigito = 11 - iResto;
            }

            // The first check digit is appended so the second pass weighs ten digits with weights
            // 2 to 11.
            sCPF = sCPF + iDigito.ToString();

            iSoma = 0;
            iValor = 0;
            iResult = 0;

            for (iPeso = 2; iPeso <= 11; iPeso++)
            {
                sWF = Microsoft.VisualBasic.Strings.Right(sCPF, iPeso - 1);
                iValor = int.Parse(Microsoft.VisualBasic.Strings.Left(sWF, 1));
                iResult = iValor * iPeso;
                iSoma += iResult;
            }

            dIntCpf = (decimal)iSoma / 11;
            iQtde = System.Convert.ToInt64(Microsoft.VisualBasic.Conversion.Int(dIntCpf) * 11);
            iResto = System.Convert.ToInt32(iSoma - iQtde);

            if (iResto == 0 || iResto == 1)
            {
                sWF = "0";
            }
            else
            {
                sWF = (11 - iResto).ToString();
            }

            // The two digits are concatenated as text and must equal the input's last two
            // characters.
            sWF = (iDigito.ToString() + sWF.ToString()).ToString();
            sWDF = sWF;

            if (sWDF == sCPFF)
                return true;
            else
                return false;
        }

        /// <summary>
        /// Valida se o codigo de barras e um GTIN valido
        /// </summary>
        public static bool GTIN(string codigoBarras)
        {
            if (string.IsNullOrEmpty(codigoBarras))
            {
                return false;
            }

            // Only GTIN-8, -12, -13 and -14 lengths are passed on to IsValidGtin; any other length
            // returns false.
            switch (codigoBarras.Length)
            {
                case 8: return ValidadorCodigoBarras.BarcodeHelper.IsValidGtin(codigoBarras);
                case 12: return ValidadorCodigoBarras.BarcodeHelper.IsValidGtin(codigoBarras);
                case 13: return ValidadorCodigoBarras.BarcodeHelper.IsValidGtin(codigoBarras);
                case 14: return ValidadorCodigoBarras.BarcodeHelper.IsValidGtin(codigoBarras);
            }
            return false;
        }

        /// <summary>
        /// Pega o prefixo do gtin
        /// </summary>
        public static string GetPrefixoGtin(string codigoBarras)
        {
            if (codigoBarras == null)
            {
                return String.Empty;
            }
            // Padding to 14 digits aligns all GTIN lengths, e.g. "12345670" becomes
            // "00000012345670" and "7891234567895" becomes "07891234567895".
            var cdBarraSApenasNumeros = codigoBarras.GetApenasNumeros();
            cdBarraSApenasNumeros = cdBarraSApenasNumeros.PadLeft(14, '0');

            // Six leading zeros mark a code of at most eight digits, whose prefix is at positions
            // 6 to 8 ("123" above); longer codes skip the first padded digit and take positions 1
            // to 3 ("789").
            if (cdBarraSApenasNumeros.Substring(0, 6) == "000000")
            {
                return cdBarraSApenasNumeros.Substring(6, 3);
            }
            else if (cdBarraSApenasNumeros.Substring(0, 6) != "000000")
            {
                return cdBarraSApenasNumeros.Substring(1, 3);
            }

            return String.Empty;
        }

        /// <summary>
        /// Valida se o GTIN esta dentro das faixas de criação GS1
        /// </summary>
        public static bool ValidarFaixaGtin(string codigoBarras)
        {
            // The prefix is compared as an integer, so "078" and "78" are treated as the same
            // value.
            var prefixo = int.Parse(GetPrefixoGtin(codigoBarras));
            // The FAIXA_GTIN resource is read and deserialized again on every call.
            using (var stream = new MemoryStream(Resources.FAIXA_GTIN))
            using (var reader = new StreamReader(stream))
            {
                var json = reader.ReadToEnd();
                var lista = JsonConvert.DeserializeObject<List<FaixaGtin>>(json);
                // The bounds are inclusive; the method returns true at the first range whose start
                // is ≤ prefix and whose end is ≥ prefix, e.g. 789 within 789–790.
                foreach (var faixa in lista)
                {
                    if (prefixo < faixa.GetPrefixIni())
                    {
                        continue;
                    }

                    if (prefixo > faixa.GetPrefixFim())
                    {
                        continue;
                    }

                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Returns false on any deserialization error, including JSON properties that T does not
        /// declare.
        /// </summary>
        public static bool TryParseJson<T>(string content, out T result)
        {
            bool success = true;
            // The Error handler marks each error as handled so deserialization continues, but it
            // records failure, so result may be partly filled while the method returns false.
            var settings = new JsonSerializerSettings
            {
                Error = (object sender, Newtonsoft.Json.Serialization.ErrorEventArgs args) =>
                {
                    success = false;
                    args.ErrorContext.Handled = true;
                },
                MissingMemberHandling = MissingMemberHandling.Error
            };
            // Exceptions that escape the handler set result to default(T) and report failure.
            try
            {
                result = JsonConvert.DeserializeObject<T>(content, settings);
            }
            catch
            {
                result = default(T);
                success = false;
            }

            return success;
        }
    }

    /// <summary>
    /// Range record deserialized from the FAIXA_GTIN JSON; the bounds are public string fields
    /// filled by Json.NET.
    /// </summary>
    public class FaixaGtin
    {
        public string fxPrefixIni;

        public string fxPrefixFim;

        /// <summary>
        /// Each getter parses its field on every call, so a non-numeric or missing bound throws
        /// from int.Parse.
        /// </summary>
        public int GetPrefixIni()
        {
            return int.Parse(fxPrefixIni);
        }

        public int GetPrefixFim()
        {
            return int.Parse(fxPrefixFim);
        }
    }
}
