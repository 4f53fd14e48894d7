/*
 * Keeps a list of NFeCST records as JSON in nfce_cst.json beside the executable. SalvarListaNFeCST
 * serializes and writes a non-empty list, leaves the file untouched for an empty one, and discards
 * SaveJson's result. GetJson returns the file's text, or the NFE_CST application setting if
 * reading fails for any reason.
 */
using Newtonsoft.Json;
using System.Collections.Generic;
using System.IO;
using Mireria.Configuracao;

namespace Mireria.ApiFiscalNFeManager.Util
{
    public static class NFCeCST
    {
        private static string ARQUIVO = "nfce_cst.json";

        public static void SalvarListaNFeCST(List<DataManager.Modelo.NFeCST> lista)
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
                return Properties.Settings.Default.NFE_CST;
            }
        }

        public static bool SaveJson(string json)
        {
            try
            {
                string localArquivo = Informacoes.PastaExecutavel() + @"\" + ARQUIVO;
                // WriteAllText replaces the whole file, and any I/O error becomes a false result.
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
