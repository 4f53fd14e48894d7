/*
 * Turns free text into plain text: accented Latin letters become their base letter with case kept,
 * a set of punctuation and symbols is removed, tabs and line feeds become spaces, and the result
 * is trimmed. Null or empty input returns an empty string.
 */
using System.Collections.Generic;
using System.Text.RegularExpressions;

namespace Util
{
    public class Caracteres
    {
        /// <summary>
        /// Metdoo para substituir os caracteres com acento e pontuacões
        /// </summary>
        public static string ReplaceCaracteres(string texto)
        {
            if (string.IsNullOrEmpty(texto)) return string.Empty;

            // The list of patterns is rebuilt on every call. Each entry maps one character class
            // to its replacement, and the last entry's empty key removes the listed symbols.
            List<KeyValuePair<string, Regex>> ListaCaracteres = new List<KeyValuePair<string, Regex>>()
                {
                    new KeyValuePair<string, Regex>("a", new Regex("[áàãâäå]")),
                    new KeyValuePair<string, Regex>("A", new Regex("[ÃÁÀÂÄÅ]")),
                    new KeyValuePair<string, Regex>("e", new Regex("[éèêë]")),
                    new KeyValuePair<string, Regex>("E", new Regex("[ÉÈÊË]")),
                    new KeyValuePair<string, Regex>("i", new Regex("[íìîï]")),
                    new KeyValuePair<string, Regex>("I", new Regex("[ÍÌÎÏ]")),
                    new KeyValuePair<string, Regex>("o", new Regex("[óòõôö]")),
                    new KeyValuePair<string, Regex>("O", new Regex("[ÓÒÕÔÖ]")),
                    new KeyValuePair<string, Regex>("u", new Regex("[úùûü]")),
                    new KeyValuePair<string, Regex>("U", new Regex("[ÚÙÛÜ]")),
                    new KeyValuePair<string, Regex>("c", new Regex("ç")),
                    new KeyValuePair<string, Regex>("C", new Regex("Ç")),
                    new KeyValuePair<string, Regex>("s", new Regex("š")),
                    new KeyValuePair<string, Regex>("S", new Regex("Š")),
                    new KeyValuePair<string, Regex>("z", new Regex("ž")),
                    new KeyValuePair<string, Regex>("Z", new Regex("Ž")),
                    new KeyValuePair<string, Regex>("y", new Regex("[ýÿ]")),
                    new KeyValuePair<string, Regex>("Y", new Regex("[ŸÝ]")),
                    new KeyValuePair<string, Regex>("d", new Regex("ð")),
                    new KeyValuePair<string, Regex>("D", new Regex("Ð")),
                    new KeyValuePair<string, Regex>("n", new Regex("ñ")),
                    new KeyValuePair<string, Regex>("N", new Regex("Ñ")),
                    new KeyValuePair<string, Regex>("", new Regex("[!£%¢¨&=§´{}º^~\\/|\"'\\[\\]?%|&§^\\[\\]¨+\\–*=~{}'´`~ªº¢£]"))
                };

            // Each pattern replaces all of its matches in turn. For example, "São Paulo!\n"
            // becomes "Sao Paulo!\n", then "Sao Paulo\n", then "Sao Paulo " after the line-feed
            // step, and "Sao Paulo" after Trim.
            foreach (KeyValuePair<string, Regex> rgx in ListaCaracteres)
            {
                texto = rgx.Value.Replace(texto, rgx.Key);
            }
            // Only tab and line feed are mapped. A carriage return stays inside the text, though
            // Trim removes it at either end.
            texto = texto.Replace('\t', ' ');
            texto = texto.Replace('\n', ' ');
            // Backslashes are removed here because, in the symbol pattern above, \/ only escapes
            // the slash and does not match a backslash.
            texto = texto.Replace("\\", "");
            // Trim also drops the spaces that tabs or line feeds at either end have turned into.
            return texto.Trim();
        }
    }
}
