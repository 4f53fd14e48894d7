using RestSharp;
using RestSharp.Authenticators;
using RestSharp.Validation;
using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using Newtonsoft.Json;

namespace Alrarel.ConsultaUrlNfce.Api
{
    public class Core
    {

        private class Models
        {
            /// <summary>
            /// Property names equal the JSON keys in the Urls setting.
            /// </summary>
            public class UFModel
            {
                public string uf { get; set; }
                public int codigo_uf { get; set; }
                public string descricao { get; set; }
                public string url_homologacao_consulta { get; set; }
                public string url_homologacao_qrcode { get; set; }
                public string url_producao_consulta { get; set; }
                public string url_producao_qrcode { get; set; }

            }
        }

        private static bool CorrigirURl = false;

        /// <summary>
        /// Retorna url para consulta de NFCe a partir do qrcode.
        /// </summary>
        /// <param name="qrcode"></param>
        /// <returns></returns>
        public static string getURLConsultaByQRCode(string qrcode)
        {

            // base url
            string pattern = "http(s|):\\/\\/(|homologacao\\.|homnfce\\.|hom\\.|hnfce\\.)(nfce|fazenda|sefaz|sefaznet|set|receita|homnfce|nfceh|homolog|hinternet|homologacao).(\\w)+\\.((gov|fazenda)\\.(\\w{2})|sefaznet\\.(\\w{2})|(\\w){6})(\\:\\d+|)";

            // Lowercases first so the host list in the pattern matches any casing, and swaps
            // "consulta.nfce" to "nfce.consulta" so the host starts with a listed name. A null
            // qrcode throws here.
            Match nfeMatch = Regex.Match((qrcode.ToLower().Replace("consulta.nfce", "nfce.consulta")), pattern);
            if (nfeMatch.Success)
            {
                // Adds optional path segments after the host. The suffix can match empty, so this
                // pattern matches wherever the base one did.
                pattern = pattern + "(\\/\\w(\\/|)\\w+|)*(|\\/)";
                Match nfeMatchSub = Regex.Match((qrcode.ToLower().Replace("consulta.nfce", "nfce.consulta")), pattern);
                if (nfeMatchSub.Success)
                {
                    return Regex.Replace(nfeMatchSub.Value, "(?<!:)//", "/");
                }

                return nfeMatch.Value.Trim().Replace(".consulta.nfce", ".nfce.consulta");
            }

            return "";
        }

        /// <summary>
        /// Retorna url para consulta de NFCe a partir da uf e objeto json com as urls da uf.
        /// </summary>
        /// <param name="uf"></param>
        /// <returns></returns>
        public static string getURLConsultaByUF(string uf)
        {

            // pegando urls da config 
            string response = ConsultaUrlNfce.Api.Properties.Settings.Default.Urls;

            // The stored JSON is parsed again on every call.
            List<Models.UFModel> dadosUF = JsonConvert.DeserializeObject<List<Models.UFModel>>(response);
            // Comparison is case-sensitive, so "sp" does not find "SP".
            Models.UFModel dadoUF = dadosUF?.Find(u => u.uf == uf);
            // Unlike the QR code methods, a missing state gives null rather than "".
            if (dadosUF == null || dadoUF == null) return null;
            // Many states store null here, so a found state can still yield null.
            return dadoUF.url_producao_consulta;
        }

        /// <summary>
        /// Retorna url para consulta de NFCe a partir da url do qrcode.
        /// </summary>
        /// <param name="urlQrcode"></param>
        /// <returns></returns>
        public static string getURLConsultaByUrlQRCode(string urlQrcode)
        {

            // base url
            string pattern = "http(s|):\\/\\/(|homologacao\\.|homnfce\\.|hom\\.|hnfce\\.)(nfce|fazenda|sefaz|sefaznet|set|receita|homnfce|nfceh|homolog|hinternet|homologacao).(\\w)+\\.((gov|fazenda)\\.(\\w{2})|sefaznet\\.(\\w{2})|(\\w){6})(\\:\\d+|)";

            if (CorrigirURl) {
                //Corrigir
                return Regex.Match((urlQrcode.ToLower().Replace("consulta.nfce", "nfce.consulta")), pattern).Value.Replace(".consulta.nfce", ".nfce.consulta");
            }

            // Match.Value is "" when nothing matches, so this never returns null.
            return (Regex.Match((urlQrcode.ToLower().Replace("consulta.nfce", "nfce.consulta")), pattern)).Value;

        }

        /// <summary>
        /// Retorna url para consulta de NFCe a partir da url do qrcode e também a page da consulta da NFCe.
        /// </summary>
        /// <param name="urlQrcode"></param>
        /// <returns></returns>
        public static string getURLPageConsultaByUrlQRCode(string urlQrcode)
        {

            // página 
            string pattern = "http(s|):\\/\\/(|homologacao\\.|homnfce\\.|hom\\.|hnfce\\.)(nfce|fazenda|sefaz|sefaznet|set|receita|homnfce|nfceh|homolog|hinternet|homologacao).(\\w)+\\.((gov|fazenda)\\.(\\w{2})|sefaznet\\.(\\w{2})|(\\w){6})(\\:\\d+|)(\\/\\w+)+";
            // At least one path segment is required, so a host-only link returns "".
            Match nfeMatch = Regex.Match((urlQrcode.ToLower().Replace("consulta.nfce", "nfce.consulta")), pattern);
            if (nfeMatch.Success)
            {
                return Regex.Replace(nfeMatch.Value, "(?<!:)//", "/");
            }

            return "";
        }

        /// <summary>
        /// Retorna url para página de consulta de NFCe a partir da url do qrcode
        /// </summary>
        /// <param name="urlQrcode"></param>
        /// <returns></returns>
        public static string getPageConsultaByUrlQRCode(string urlQrcode)
        {

            // base url
            string pattern = "http(s|):\\/\\/(|homologacao\\.|homnfce\\.|hom\\.|hnfce\\.)(nfce|fazenda|sefaz|sefaznet|set|receita|homnfce|nfceh|homolog|hinternet|homologacao).(\\w)+\\.((gov|fazenda)\\.(\\w{2})|sefaznet\\.(\\w{2})|(\\w){6})(\\:\\d+|)(\\/\\w(\\/|)\\w+)+";
            // Each segment may be one character, an optional slash and more characters, so "/a/bc"
            // counts as one segment.
            Match nfeMatch = Regex.Match((urlQrcode.ToLower().Replace("consulta.nfce", "nfce.consulta")), pattern);

            if (nfeMatch.Success)
            {
                return Regex.Replace(nfeMatch.Value, "(?<!:)//", "/");
            }

            return "";
        }
    }
}
