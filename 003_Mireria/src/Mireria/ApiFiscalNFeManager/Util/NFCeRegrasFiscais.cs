/*
 * Stores NFeRegraFiscal records as JSON in nfce_regrasfiscais.json beside the executable. A
 * non-empty list is serialized and written, an empty one leaves the file untouched, and the bool
 * returned by SaveJson is dropped. GetJson reads the file's text back and falls back to the
 * NFCE_REGRASFISCAIS setting when the file is missing or unreadable.
 */
using Newtonsoft.Json;
using System.Collections.Generic;
using System.IO;
using Mireria.Configuracao;

namespace Mireria.ApiFiscalNFeManager.Util
{
    public class NFCeRegrasFiscais
    {
        private static string ARQUIVO = "nfce_regrasfiscais.json";
        
        public static void SalvarListaNFeRegrasFiscais(List<DataManager.Modelo.NFeRegraFiscal> lista)
        {
            if (lista.Count > 0)
            {
                var json = JsonConvert.SerializeObject(lista);
                SaveJson(json);
            }
        }
        public static string GetJson()
        {
            try
            {
                string localArquivo = Informacoes.PastaExecutavel() + @"\" + ARQUIVO;
                using (StreamReader sr = new StreamReader(localArquivo))
                {
                    string json = sr.ReadToEnd();
                    sr.Close();
                    return json;
                }
            }
            catch
            {
                // Any exception lands here, not only a missing file, so a locked or unreadable
                // file also returns the setting.
                return Properties.Settings.Default.NFCE_REGRASFISCAIS;
            }
        }

        public static bool SaveJson(string json)
        {
            try
            {
                string localArquivo = Informacoes.PastaExecutavel() + @"\" + ARQUIVO;
                File.WriteAllText(localArquivo, json);
            }
            catch
            {
                return false;
            }
            return true;
        }
    }
}
