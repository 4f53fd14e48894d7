using System.Collections.Generic;
using System.IO;
using System.Linq;
using Mireria.ApiFiscalNFeManager.Properties;
using Newtonsoft.Json;

namespace ApiFiscalNFeManager
{
    /// <summary>
    /// 019's NF-e helpers (the NFC-e QR code content that DocCreator prints) and the NCM-to-CEST look-up
    /// that Core fills the items' CEST with.
    /// </summary>
    public class Util : NFeManager.Integracao.Commom.Util
    {
        /// <summary>
        /// The CEST of an NCM, from the NCM_CEST resource (JSON list of { "NCM", "CEST" }; an NCM there may
        /// be a heading of 4 or 6 digits that covers every code under it).
        /// </summary>
        public static class NcmCest
        {
            private static List<NcmCestItem> lista;

            /// <summary>The CEST of the longest table NCM that the item's NCM starts with; null when none or no NCM.</summary>
            public static string EncontrarCest(string ncm)
            {
                if (string.IsNullOrEmpty(ncm)) return null;
                if (lista == null)
                {
                    using (var reader = new StreamReader(new MemoryStream(Resources.NCM_CEST)))
                        lista = JsonConvert.DeserializeObject<List<NcmCestItem>>(reader.ReadToEnd()) ?? new List<NcmCestItem>();
                }
                string numeros = new string(ncm.Where(char.IsDigit).ToArray());
                return lista.Where(e => !string.IsNullOrEmpty(e.NCM) && numeros.StartsWith(e.NCM)).OrderByDescending(e => e.NCM.Length).FirstOrDefault()?.CEST;
            }

            private class NcmCestItem
            {
                public string NCM { get; set; }
                public string CEST { get; set; }
            }
        }
    }
}
