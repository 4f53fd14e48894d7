/*
 * Decides from a cached list of status codes whether a given code calls for contingency, and
 * refreshes that cache from a remote service. AtualizarListaCodigosContingencia downloads the list
 * and stores it as JSON in the user settings, but only when the list is non-empty.
 * EntrarEmContingencia reads that setting back through GetListaContingenciaLocal on each call.
 * Both readers swallow every exception and fall back to an empty list, so a failed download keeps
 * the previous cache and an unreadable cache makes any non-empty code count as unlisted.
 */
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;

namespace Mireria.ApiFiscalNFeManager.Util
{
    public static class ContingenciaAutomatica
    {
        #region SETUP

        public static string URL_LISTA_CODIGOS = "https://contingencia-api.example/api/Consultar/CodigosContingencia";

        #endregion SETUP

        #region PUBLIC

        public static bool EntrarEmContingencia(string cstat)
        {
            if (string.IsNullOrEmpty(cstat))
                return false;

            // The cache is deserialized again on every call, and string.Equals compares codes
            // exactly and case-sensitively.
            var lista = GetListaContingenciaLocal().Where(e => e.Codigo.Equals(cstat)).ToList();

            // A code found in the cache gives false and any other gives true. For example, with a
            // cache holding "A" and "B", the code "A" returns false and "C" returns true.
            if (lista.Count > 0)
            {
                return false;
            }
            return true;
        }

        public static void AtualizarListaCodigosContingencia()
        {
            var lista = GetListaContingenciaServidor();
            // A failed download also yields an empty list, so skipping the save here keeps the
            // last list that was stored.
            if (lista.Count > 0)
            {
                Properties.Settings.Default.CodigosContingenciaAutomatica = JsonConvert.SerializeObject(lista);
                Properties.Settings.Default.Save();
            }
        }

        #endregion PUBLIC

        #region PRIVATE

        /// <summary>
        /// Retorna a lista de codigos armazenados localmente
        /// </summary>
        /// <returns></returns>
        private static List<ObjContingencia> GetListaContingenciaLocal()
        {
            List<ObjContingencia> lista = new List<ObjContingencia>();
            try
            {
                // Malformed JSON is caught and a JSON null becomes an empty list, so callers never
                // receive null.
                lista = JsonConvert.DeserializeObject<List<ObjContingencia>>(Properties.Settings.Default.CodigosContingenciaAutomatica) ?? new List<ObjContingencia>();
            }
            catch (Exception)
            {
            }
            return lista;
        }

        /// <summary>
        /// Captura a lista de codigos armazenados no servidor
        /// </summary>
        /// <returns></returns>
        private static List<ObjContingencia> GetListaContingenciaServidor()
        {
            List<ObjContingencia> lista = new List<ObjContingencia>();
            try
            {
                // ServicePointManager is process-wide, so this TLS choice also applies to later
                // web requests made elsewhere in the application.
                ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12 | SecurityProtocolType.Tls11 | SecurityProtocolType.Tls;
                HttpWebRequest Request = (HttpWebRequest)WebRequest.Create(URL_LISTA_CODIGOS);
                Request.Method = "GET";
                Request.UserAgent = "Mozilla/5.0 (Windows NT 6.1; Win64; x64) AppleWebKit/537.36 (KHTML, like Gecko) Chrome/58.0.3029.110 Safari/537.36";
                Request.ContentType = "application/json";
                Request.AutomaticDecompression = DecompressionMethods.GZip | DecompressionMethods.Deflate;
                // GetResponse throws on network errors and on non-success HTTP status, and the
                // catch below turns that into an empty list.
                HttpWebResponse Response = (HttpWebResponse)Request.GetResponse();
                var res = string.Empty;
                using (Stream stream = Response.GetResponseStream())
                {
                    using (StreamReader sr = new StreamReader(stream))
                    {
                        res = sr.ReadToEnd();
                    }
                }

                // Deserialization finishes before AddRange, so a bad body adds nothing. A JSON
                // null makes AddRange throw, which is also caught.
                lista.AddRange(JsonConvert.DeserializeObject<List<ObjContingencia>>(res));
            }
            catch (Exception)
            {
            }
            return lista;
        }

        #endregion PRIVATE

        #region OBJetos

        /// <summary>
        /// The same class writes the cached setting and reads it back, and it also maps the
        /// server's JSON, so its property names tie both formats together.
        /// </summary>
        private class ObjContingencia
        {
            public string Codigo { get; set; }
            public string Descricao { get; set; }
        }

        #endregion OBJetos
    }
}
