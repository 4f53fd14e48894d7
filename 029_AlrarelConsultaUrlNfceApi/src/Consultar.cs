/*
 * Fetches per-state NFC-e URL records from a REST service, caches them as JSON in application
 * settings and answers lookups from that cached copy. The BuscarURls overloads refresh the cache,
 * either wholesale or for one state, while GetUrls reads only the settings and never touches the
 * network. Both fetch paths set TLS first, send the API key as the "code" query parameter and turn
 * a non-OK response into an empty result. Refresh errors are printed to the console rather than
 * thrown.
 */
using Newtonsoft.Json;
using RestSharp;
using Alrarel.ConsultaUrlNfce.Api.Model;
using Alrarel.ConsultaUrlNfce.Api.Properties;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Threading.Tasks;

namespace Alrarel.ConsultaUrlNfce.Api
{
    public class Consultar
    {
        /// <summary>
        /// Base address for both requests; it is read again on every fetch, so changing it affects
        /// later calls.
        /// </summary>
        public static string UrlWebService { get; set; } = "https://nfce-urls.example/";
        private const string WebServiceApiKey = "YOUR_API_KEY";

        public static void BuscarURls(bool ignoreTimeout = true)
        {
            try
            {
                var urlList = GetUrlFromWebService(ignoreTimeout);
                // An empty list is reported as saved without being written, so a failed or empty
                // download keeps the previous cache.
                if (!SaveUrlInSettings(urlList))
                    Console.WriteLine(@"Não foi possível salvar as urls");
            }
            catch (Exception e)
            {
                Console.WriteLine(e.Message);
            }
        }

        public static void BuscarURls(string uf, bool ignoreTimeout = true)
        {
            try
            {
                var url = GetUrlByUfFromWebService(uf, ignoreTimeout);
                // A CodigoUf of 0 marks the blank UrlsNfCe returned for a non-OK or empty
                // response, and the cache is then left unchanged.
                if (url.CodigoUf == 0)
                    return;

                var settingsUrls = GetUrlFromSettings();
                // Replaces the first cached entry for the same state, ignoring case; if none
                // exists, FirstOrDefault yields null, nothing is removed and the record is simply
                // appended.
                settingsUrls.Remove(settingsUrls.Where(e => e.Uf.Equals(uf, StringComparison.InvariantCultureIgnoreCase)).FirstOrDefault());
                settingsUrls.Add(url);
                if (!SaveUrlInSettings(settingsUrls))
                    Console.WriteLine(@"Não foi possível salvar as urls");
            }
            catch (Exception e)
            {
                Console.WriteLine(e.Message);
            }
        }

        public static List<UrlsNfCe> GetUrls()
        {
            return GetUrlFromSettings();
        }

        public static UrlsNfCe GetUrls(string uf)
        {
            return GetUrlByUfFromSettings(uf);
        }

        private static List<UrlsNfCe> GetUrlFromWebService(bool ignoreTimeout = true)
        {
            DefinirTls();
            var client = new RestClient(UrlWebService);
            var request = new RestRequest("api/consultar", Method.GET);
            request.AddQueryParameter("code", WebServiceApiKey);
            // Milliseconds to wait when ignoreTimeout is false.
            var timeout = 5000;

            IRestResponse resp = null;
            // The request runs on its own task so that the wait can be bounded; if Wait(timeout)
            // expires, resp is still null and an empty list is returned, but the task is not
            // cancelled.
            var task = Task.Factory.StartNew(() => resp = client.Execute(request));

            if (ignoreTimeout)
            {
                task.Wait();
            }
            else
            {
                task.Wait(timeout);
            }

            if (resp == null)
                return new List<UrlsNfCe>();

            return resp.StatusCode == HttpStatusCode.OK ? JsonConvert.DeserializeObject<List<UrlsNfCe>>(resp.Content) : new List<UrlsNfCe>();
        }

        private static UrlsNfCe GetUrlByUfFromWebService(string uf, bool ignoreTimeout = true)
        {
            DefinirTls();
            var client = new RestClient(UrlWebService);
            var request = new RestRequest($"api/consultar/{uf}", Method.GET);
            request.AddQueryParameter("code", WebServiceApiKey);
            // Unlike the full-list fetch, this call has no timeout and blocks until the response
            // arrives.
            var resp = client.Execute(request);
            if (resp.StatusCode == HttpStatusCode.OK)
            {
                List<UrlsNfCe> lista = JsonConvert.DeserializeObject<List<UrlsNfCe>>(resp.Content);
                if (lista.Count>0)
                {
                    // Only the first record is used, even if the service returns several.
                    return lista[0];
                }
                else
                    return new UrlsNfCe();
            }
            else
            {
                return new UrlsNfCe();
            }
        }

        private static List<UrlsNfCe> GetUrlFromSettings()
        {
            var urls = JsonConvert.DeserializeObject<List<UrlsNfCe>>(Settings.Default.Urls);
            // Entries without Uf are dropped so that the Uf.Equals lookups elsewhere never run on
            // null.
            urls = urls.Where(e => !string.IsNullOrEmpty(e.Uf)).ToList();
            return urls;
        }

        private static UrlsNfCe GetUrlByUfFromSettings(string uf)
        {
            // When no state matches, callers get this blank record with CodigoUf 0 instead of
            // null.
            var url = new UrlsNfCe();
            var urls = GetUrlFromSettings();
            var urlContem = urls.Where(e => e.Uf.Equals(uf, StringComparison.InvariantCultureIgnoreCase)).ToList();
            if (urlContem.Count() > 0)
            {
                url = urlContem.FirstOrDefault();
            }

            return url;
        }

        private static bool SaveUrlInSettings(List<UrlsNfCe> lista)
        {
            try
            {
                if (lista.Count() > 0)
                {
                    Settings.Default.Urls = JsonConvert.SerializeObject(lista);
                    Settings.Default.Save();
                }
                return true;
            }
            catch
            {
                return false;
            }
        }
        private static void DefinirTls()
        {
            try
            {
                // ServicePointManager is process-wide, so this affects every other HTTP call in
                // the process; if setting TLS 1.2 throws, plain TLS is used instead.
                System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12;
            }
            catch (Exception)
            {
                System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls;
            }

        }
    }
}
