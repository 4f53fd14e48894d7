/*
 * Barcode checks. DVValido hands the check-digit test to BarcodeHelper.IsValidGtin.
 * ValidarFaixaGTIN takes a three-digit prefix from the code and looks it up in inclusive ranges
 * deserialized from the embedded FAIXA_GTIN JSON resource, which is reread and parsed on every
 * call.
 */
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.IO;
using NFeManager.API.Models.XSD4;
using NFeManager.Integracao.Properties;
using NFeManager.Integracao.Models.Enums;
using NFeManager.API.Controllers;

namespace NFeManager.Integracao.Commom
{
    public static class Validacoes
    {
        public static bool DVValido(string CodigoBarras)
        {
            if (string.IsNullOrEmpty(CodigoBarras))
                return false;
            else
                return ValidadorCodigoBarras.BarcodeHelper.IsValidGtin(CodigoBarras);
        }

        private static string GetPrefixoGtin(string codigoBarras)
        {
            
            if (codigoBarras == null)
                return string.Empty;

            var gtin = Extensions.SomenteNumeros(codigoBarras);
            // Padding to 14 digits lines up short and long codes. "7891234567895" becomes
            // "07891234567895", whose first six digits are not all zero, so the prefix is "789".
            // "12345670" becomes "00000012345670", so the prefix is "123".
            gtin = gtin.PadLeft(14, '0');

            if (gtin.Substring(0, 6) == "000000")
                return gtin.Substring(6, 3);
            else if (gtin.Substring(0, 6) != "000000")
                return gtin.Substring(1, 3);
            else
                return string.Empty;
        }
        public static bool ValidarFaixaGTIN(string CodigoBarras)
        {
            // A null code gives an empty prefix, which does not parse, so the range is not valid.
            int GTIN;
            if (!Int32.TryParse(GetPrefixoGtin(CodigoBarras), out GTIN))
                return false;

            using (Stream bufferedFile = new MemoryStream(Resources.FAIXA_GTIN))
            using (StreamReader sr = new StreamReader(bufferedFile))
            {
                string stringItens = sr.ReadToEnd();

                var itens = JsonConvert.DeserializeObject<List<FaixaGtin>>(stringItens);

                foreach(FaixaGtin item in itens)
                {
                    // Both bounds are parsed on every comparison with Int32.Parse, which throws on
                    // a non-numeric bound; the first range that matches returns true.
                    if (GTIN >= item.GetPrefixIni() && GTIN <= item.GetPrefixFim())
                        return true;
                }
            }
            return false;
        }

        class FaixaGtin
        {
            public string fxPrefixIni;
            public string fxPrefixFim;

            public int GetPrefixIni() => Int32.Parse(fxPrefixIni);
            public int GetPrefixFim() => Int32.Parse(fxPrefixFim);

        }
    }
}
