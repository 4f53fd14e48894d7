using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using Alrarel.ConsRespTecnico.API.Models;
using Newtonsoft.Json;

namespace Alrarel.ConsRespTecnico.API.Models
{
    public enum Ambiente
    {
        Producao = 1,
        Homologacao = 2
    }

    /// <summary>
    /// One technical contact (responsável técnico) of the software maker for a state and model, with its CSRT;
    /// Core.GerarDocumentoFiscal puts the one of the note's environment into the infRespTec group.
    /// </summary>
    public class RespTecRoot
    {
        public Ambiente Ambiente { get; set; }
        public string CNPJ { get; set; }
        public string Contato { get; set; }
        public string email { get; set; }
        public string fone { get; set; }
        public int Ordem { get; set; }
        public string CSRT { get; set; }
    }
}

namespace Alrarel.ConsRespTecnico.API
{
    /// <summary>
    /// Looks up the technical contacts for a state and model on the maker's technical-contact API and keeps
    /// them (ListagemResponsavelTecnico) and a copy in a folder, which is read back when the API can't be reached.
    /// </summary>
    public static class RespTecPers
    {
        /// <summary>The technical-contact API; answers GET ?uf=..&amp;modelo=.. with a JSON list of RespTecRoot.</summary>
        public static string UrlWebService { get; set; } = "https://resptecnico-api.example/api/Consultar/ResponsavelTecnico";

        public static List<RespTecRoot> ListagemResponsavelTecnico { get; set; }

        public static void Consulta(string uf, string modelo, string pasta)
        {
            string arquivo = Path.Combine(pasta, "resptecnico_" + uf + "_" + modelo + ".json");
            List<RespTecRoot> lista;
            try
            {
                string json;
                using (var cliente = new WebClient { Encoding = System.Text.Encoding.UTF8 })
                    json = cliente.DownloadString(UrlWebService + "?uf=" + Uri.EscapeDataString(uf) + "&modelo=" + Uri.EscapeDataString(modelo));
                // Only an answer that reads as a list is kept as the copy.
                lista = JsonConvert.DeserializeObject<List<RespTecRoot>>(json);
                File.WriteAllText(arquivo, json);
            }
            catch (WebException)
            {
                // No answer: the copy of the last look-up, when there is one.
                if (!File.Exists(arquivo)) throw;
                lista = JsonConvert.DeserializeObject<List<RespTecRoot>>(File.ReadAllText(arquivo));
            }
            ListagemResponsavelTecnico = lista;
        }
    }
}
