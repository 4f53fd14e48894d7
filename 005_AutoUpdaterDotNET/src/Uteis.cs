/*
 * Static helpers: reading a JSON list of file entries, killing processes named MSACCESS, reading a
 * file's product version, showing a failure message, and finding a download's file name or
 * relative path from a URL. The two URL helpers send HEAD requests with caching off and handle
 * redirects themselves. On a 302 or 301 with a Location header they recurse on the new address.
 * Otherwise they take the name from Content-Disposition or fall back to the URL path.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Windows.Forms;
using System.Collections.Generic;
using System.Web.Script.Serialization;
using AutoUpdaterDotNET.Models;
using Newtonsoft.Json;

namespace AutoUpdaterDotNET
{
    public static class Uteis
    {

        /// <summary>
        /// Deserializes the whole file with Newtonsoft.Json into CaminhoArquivoModel entries. A
        /// missing file, a read error or a parse error all become one plain Exception that starts
        /// with the same could-not-locate text, with the inner message appended. Callers therefore
        /// cannot tell these cases apart by exception type.
        /// </summary>
        public static List<CaminhoArquivoModel> GetListCaminhoArquivoModelInFileJson(string fileJson)
        {
            try{
                var jso = new JavaScriptSerializer();
                if (File.Exists(fileJson)){
                    using (StreamReader r = new StreamReader(fileJson))
                    {
                        var jsonText = r.ReadToEnd();
                        return JsonConvert.DeserializeObject<List<CaminhoArquivoModel>>(jsonText);
                    }
                }else
                    throw new Exception("Não conseguimos localizar o Arquivo: " + fileJson + ".");
            }catch(Exception err){
                throw new Exception("Não conseguimos localizar o Arquivo: " + fileJson + ". " + err.Message);
            }
        }

        /// <summary>
        /// Kills each process named MSACCESS. A failure on any one stops the loop; it is shown in a
        /// message box and logged, not rethrown.
        /// </summary>
        public static void KillAccessProcess()
        {
            try
            {
                Process[] AccessProcess = Process.GetProcessesByName("MSACCESS");
                LogException.Main(new Exception("Encerrando o Processo do MSACCESS"), string.Empty);
                foreach(Process P in AccessProcess)
                    P.Kill();//Encerra cada processo do Microsoft Office Access encontrado.
            }
            catch (Exception Erro)
            {
                MessageBox.Show("Erro: " + Erro.Message);
                LogException.Main(new Exception(":-/ Não conseguimos encerrar o Processo MSACCESS"), string.Empty);
            }
        }

        /// <summary>
        /// Returns ProductVersion rather than FileVersion, or an empty string when it is empty or
        /// reading it throws.
        /// </summary>
        public static string GetFileVersion(FileInfo fileInfo)
        {
            if (fileInfo == null) new ArgumentException("Parametro Inválido.", "fileInfo", new NullReferenceException());
            else if (fileInfo.Exists) new ArgumentException("Arquivo Inválido.", "fileInfo");
      
            try
            {
                var _FileVer = FileVersionInfo.GetVersionInfo(fileInfo.FullName);
                return (String.IsNullOrEmpty(_FileVer.ProductVersion)) ? "" : _FileVer.ProductVersion;
            }
            catch(Exception E)
            {
                return "";
            }
        }

        /// <summary>
        /// Shows a warning box; the flag only chooses the longer message, which asks the user to
        /// get in touch.
        /// </summary>
        public static void NotifyError(bool avisarParaLigarParaAlrarel = false)
        {
            String msg;
            if (avisarParaLigarParaAlrarel)
                msg = ":-/ \nOps! Não conseguimos Atualizar \nEntre em contato com a Alrarel!";
            else
                msg = ":-/ \nOps! Não conseguimos Atualizar!";

            MessageBox.Show(msg, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning);
        }

        /// <summary>
        /// Follows redirects one hop per recursive call. The Location value is resolved against the
        /// current URI, so relative locations work.
        /// </summary>
        public static string GetFileName(string url)
        {
            string result = string.Empty;
            Uri uri = new Uri(url);
            // Non-HTTP schemes, such as file, skip the request and go straight to the path
            // fallback below.
            if (uri.Scheme.Equals(Uri.UriSchemeHttp) || uri.Scheme.Equals(Uri.UriSchemeHttps))
            {
                HttpWebRequest httpWebRequest = (HttpWebRequest)WebRequest.Create(uri);
                httpWebRequest.CachePolicy = new System.Net.Cache.HttpRequestCachePolicy(System.Net.Cache.HttpRequestCacheLevel.NoCacheNoStore);
                httpWebRequest.Method = "HEAD";
                httpWebRequest.AllowAutoRedirect = false;

                HttpWebResponse httpWebResponse = (HttpWebResponse)httpWebRequest.GetResponse();
                if (httpWebResponse.StatusCode.Equals(HttpStatusCode.Found) || httpWebResponse.StatusCode.Equals(HttpStatusCode.MovedPermanently))
                {
                    if (httpWebResponse.Headers["Location"] != null)
                    {
                        string newUrl = new Uri(uri, httpWebResponse.Headers["Location"]).AbsoluteUri;
                        result = GetFileName(newUrl);
                        return result;
                    }
                }

                const string contentDisposition = "content-disposition";
                string header = httpWebResponse.Headers[contentDisposition];
                if (!string.IsNullOrEmpty(header))
                {
                    const string lookFor = "filename=";
                    // Everything after filename= is taken. For example, attachment;
                    // filename="a.zip" yields "a.zip", which the quote check then reduces to
                    // a.zip. Any text after the name, such as another parameter, stays in the
                    // result.
                    int index = header.IndexOf(lookFor, StringComparison.CurrentCultureIgnoreCase);
                    if (index >= 0)
                        result = header.Substring(index + lookFor.Length);
                    if (result.StartsWith("\"") && result.EndsWith("\""))
                    {
                        result = result.Substring(1, result.Length - 2);
                    }
                }
            }

            // Falls back to the last segment of the URL path, e.g. /files/app.zip gives app.zip.
            if (string.IsNullOrEmpty(result))
            {
                result = Path.GetFileName(uri.LocalPath);
            }
            return result;
        }
        /// <summary>
        /// Same request steps as GetFileName, but without a header it returns the path below the
        /// root instead of only the name.
        /// </summary>
        public static string GetPathName(string url)
        {
            string result = string.Empty;
            Uri uri = new Uri(url);
            if (uri.Scheme.Equals(Uri.UriSchemeHttp) || uri.Scheme.Equals(Uri.UriSchemeHttps))
            {
                HttpWebRequest httpWebRequest = (HttpWebRequest)WebRequest.Create(uri);
                httpWebRequest.CachePolicy = new System.Net.Cache.HttpRequestCachePolicy(System.Net.Cache.HttpRequestCacheLevel.NoCacheNoStore);
                httpWebRequest.Method = "HEAD";
                httpWebRequest.AllowAutoRedirect = false;

                HttpWebResponse httpWebResponse = (HttpWebResponse)httpWebRequest.GetResponse();
                if (httpWebResponse.StatusCode.Equals(HttpStatusCode.Found) || httpWebResponse.StatusCode.Equals(HttpStatusCode.MovedPermanently))
                {
                    if (httpWebResponse.Headers["Location"] != null)
                    {
                        // The Location value is passed on unresolved, so it must be an absolute
                        // URL for new Uri to accept it.
                        string newUrl = httpWebResponse.Headers["Location"];
                        result = GetPathName(newUrl);
                        return result;
                    }
                }

                const string contentDisposition = "content-disposition";
                string header = httpWebResponse.Headers[contentDisposition];
                if (!string.IsNullOrEmpty(header))
                {
                    const string lookFor = "filename=";
                    int index = header.IndexOf(lookFor, StringComparison.CurrentCultureIgnoreCase);
                    if (index >= 0)
                        result = header.Substring(index + lookFor.Length);
                    if (result.StartsWith("\"") && result.EndsWith("\""))
                    {
                        result = result.Substring(1, result.Length - 2);
                    }
                }
            }

            if (string.IsNullOrEmpty(result))
            {
                // Example on Windows: local path /files/v2/app.zip gives directory \files\v2,
                // combined to \files\v2\app.zip. Substring then cuts the leading separator, giving
                // files\v2\app.zip.
                result = Path.Combine(Path.GetDirectoryName(uri.LocalPath), Path.GetFileName(uri.LocalPath));
                result = result.Substring(1,result.Length-1);
            }
            return result;
        }
    }
}
