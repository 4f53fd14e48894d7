/*
 * Wraps Newtonsoft.Json to turn objects into JSON text and back, leaving null members out of the
 * output by default.
 */
namespace IntegracaoBriveVo.Controller {
    using Newtonsoft.Json;

    public static class JSONController {
        public static string ConverterParaJSON(object ObjetoASerConvertido,
                                               bool Identar = false,
                                               bool MostrarCamposNulos = false) {
            return JsonConvert.SerializeObject(ObjetoASerConvertido,
                                               Identar ? Formatting.Indented : Formatting.None,
                                               new JsonSerializerSettings() {
                                                   NullValueHandling = MostrarCamposNulos ? NullValueHandling.Include : NullValueHandling.Ignore
                                               });
        }

        /// <summary>
        /// Only boxes the value and forwards it, so serialization follows the runtime type just as
        /// in the object overload.
        /// </summary>
        public static string ConverterParaJSON<T>(T ObjetoASerConvertido, bool Identar = false, bool MostrarCamposNulos = false) {
            return ConverterParaJSON((object)ObjetoASerConvertido, Identar, MostrarCamposNulos);
        }

        public static object ConverterParaObjeto(string JSONString, object ObjetoDaClasse) {
            JsonSerializerSettings settings = new JsonSerializerSettings() {
                NullValueHandling = NullValueHandling.Ignore,
                MissingMemberHandling = MissingMemberHandling.Ignore,
            };

            // The passed object serves only as a type template: a new instance of its runtime type
            // is created and returned, so callers must use the return value. A null argument
            // throws, and JSON members without a matching property are ignored.
            ObjetoDaClasse = JsonConvert.DeserializeObject(JSONString,
                                                           ObjetoDaClasse.GetType(),
                                                           settings);
            return ObjetoDaClasse;
        }
    }
}
