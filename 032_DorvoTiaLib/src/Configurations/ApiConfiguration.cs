/*
 * Builds an ApiConfiguration from a JSON array, reading only its first object. The URL field is
 * split into a base address and the empresa_cnpj query value. The other fields are copied as
 * strings, and a missing key yields null.
 */
using Newtonsoft.Json.Linq;
using System;
using System.Web;

namespace DorvoTia.Lib.Configurations
{
    public class ApiConfiguration
    {
        public string Url { get; set; }
        public string EmpresaNome { get; set; }
        public string EmpresaCnpj { get; set; }
        public string SecretID { get; set; }
        public string DeviceID { get; set; }
        public string ClientID { get; set; }
        public string Device { get; set; }
        public string PastaXml { get; set; }
        public string Token { get; set; }

        public static ApiConfiguration LoadFromJson(string json)
        {
            // Throws if the text is not a JSON array or the array is empty. If the first element
            // is not an object, firstConfig is null and the next index throws.
            var jArray = JArray.Parse(json);
            var firstConfig = jArray[0] as JObject;

            // Extrai a URL completa do JSON
            string fullUrl = (string)firstConfig["URL"];

            // Extrai apenas a parte da URL base (sem o path adicional)
            string baseUrl = new Uri(fullUrl).GetLeftPart(UriPartial.Authority);
            // GetLeftPart(Authority) keeps only scheme, host and port, so any path in URL is
            // dropped. The slash is appended so that relative request paths join onto it.
            if (!baseUrl.EndsWith("/")) baseUrl += "/";

            // Extrai o parâmetro 'empresa_cnpj' da query string, se existir
            var queryParams = HttpUtility.ParseQueryString(new Uri(fullUrl).Query);
            string? empresaCnpj = queryParams["empresa_cnpj"];

            return new ApiConfiguration
            {
                Url = baseUrl,
                SecretID = (string)firstConfig["SecretID"],
                DeviceID = (string)firstConfig["DeviceID"],
                ClientID = (string)firstConfig["ClientID"],
                Device = (string)firstConfig["Device"],
                EmpresaNome = (string)firstConfig["EmpresaNome"],
                EmpresaCnpj = empresaCnpj,
                PastaXml = (string)firstConfig["PastaXml"],
                Token = (string)firstConfig["Token"]
            };
        }
    }
}
