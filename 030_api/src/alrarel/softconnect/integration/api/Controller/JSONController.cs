namespace alrarel.softconnect.integration.api.Controller
{
    using Newtonsoft.Json;

    /// <summary>
    /// Static helpers that wrap Newtonsoft.Json with the settings this integration uses (the same
    /// shape as CalraRio.ApiManager.Controller.JSONController, which is internal to its part).
    /// </summary>
    internal static class JSONController
    {
        public static string ConverterParaJSON(object ObjetoASerConvertido, bool Identar = false, bool MostrarCamposNulos = false)
        {
            return JsonConvert.SerializeObject(ObjetoASerConvertido,
                                               Identar ? Formatting.Indented : Formatting.None,
                                               new JsonSerializerSettings()
                                               {
                                                   NullValueHandling = MostrarCamposNulos ? NullValueHandling.Include : NullValueHandling.Ignore
                                               });
        }

        /// <summary>
        /// ObjetoDaClasse only supplies the target type; a new instance is returned.
        /// </summary>
        public static object ConverterParaObjeto(string JSONString, object ObjetoDaClasse)
        {
            JsonSerializerSettings settings = new JsonSerializerSettings()
            {
                NullValueHandling = NullValueHandling.Ignore,
                MissingMemberHandling = MissingMemberHandling.Ignore,
            };

            return JsonConvert.DeserializeObject(JSONString, ObjetoDaClasse.GetType(), settings);
        }
    }
}
