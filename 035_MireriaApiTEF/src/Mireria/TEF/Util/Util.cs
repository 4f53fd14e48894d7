/*
 * Removes accents and a set of symbols from free text through a chain of regular-expression
 * replacements, cuts strings into fixed-width pieces, and sorts WinForms key presses for numeric
 * fields into accepted and rejected keys. The three classes share no state, and every method is
 * static and works only on its arguments. The key-press filters return false for keys they accept
 * and true for every other key. That matches KeyPressEventArgs.Handled, where true suppresses the
 * key.
 */
using System;
using System.Text.RegularExpressions;
using System.Collections.Generic;
using Mireria.Api.TEF.TEFs;
using Mireria.Api.TEF.TEFs.SITEF;
using System.Windows.Forms;
namespace Mireria.TEF.Util
{
    public class Caracteres
    {
        /// <summary>
        /// Builds a list of (replacement, pattern) pairs on every call and applies them in list
        /// order, each as a regex replace over the whole text, then trims the result. For example,
        /// "Ação!" becomes "Acao": "ç" turns into "c", "ã" into "a", and "!" is deleted. A null
        /// texto makes the first Regex.Replace throw ArgumentNullException.
        /// </summary>
        public static string ReplaceCaracteres(string texto)
        {
            // The pairs are stored with the replacement as Key and the pattern as Value. A List is
            // used rather than a dictionary because many keys repeat ("a", "" and " "), and
            // because the replacements must run in insertion order.
            List<KeyValuePair<string, string>> pCaracteresEspeciais = new List<KeyValuePair<string, string>>();

            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("a", "á"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("a", "à"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("a", "ã"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("a", "â"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("a", "ä"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("a", "å"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("A", "Ã"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("A", "Á"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("A", "À"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("A", "Â"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("A", "Ä"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("A", "Å"));

            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("e", "é"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("e", "è"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("e", "ê"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("e", "ë"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("E", "É"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("E", "È"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("E", "Ê"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("E", "Ë"));

            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("i", "í"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("i", "ì"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("i", "î"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("i", "ï"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("I", "Í"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("I", "Ì"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("I", "Î"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("I", "Ï"));

            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("o", "ó"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("o", "ò"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("o", "õ"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("o", "ô"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("o", "ö"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("O", "Ó"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("O", "Ò"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("O", "Õ"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("O", "Ô"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("O", "Ö"));

            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("u", "ú"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("u", "ù"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("u", "û"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("u", "ü"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("U", "Ú"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("U", "Ù"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("U", "Û"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("U", "Ü"));

            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("c", "ç"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("C", "Ç"));

            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("s", "š"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("S", "Š"));

            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("z", "ž"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("Z", "Ž"));

            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("y", "ý"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("y", "ÿ"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("Y", "Ÿ"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("Y", "Ý"));

            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("d", "ð"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("D", "Ð"));

            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("n", "ñ"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("N", "Ñ"));

            // An empty Key deletes every match of its pattern. Each pattern is parsed as a regex,
            // not as literal text, so regex metacharacters in this group act as regex syntax.
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("", "!"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("", "£"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("", "%"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("", "¢"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("", "¨"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("", "&"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("", "="));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("", "§"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("", "´"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("", "{"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("", "ª"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("", "}"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("", "º"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("", "^"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("", "~"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("", "|"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("", "\""));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("", "'"));
            // Tabs and line breaks become a single space each, and the order of these rules shapes
            // the output. For "a\r\nb", the "\n" rule first gives "a\r b", the NewLine rule then
            // finds no "\r\n", and the alternation below turns the lone "\r" into a space, which
            // leaves "a  b" with two spaces.
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>(" ", "\t"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>(" ", "\n"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>(" ", Environment.NewLine));
            // A regex alternation that turns any remaining CR LF, lone CR or lone LF into one
            // space.
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>(" ", "(\r\n|\r|\n)"));
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("", "\""));
            // A regex character class that deletes in one pass every listed symbol, including '?',
            // '+', '*', '[', ']', the backtick and the en dash. The backslashes escape '[', ']',
            // '–' and '*' inside the class.
            pCaracteresEspeciais.Add(new KeyValuePair<string, string>("", "[?!%|&§^\\[\\]¨+\\–\\*=~{}'´`~ªº¢£]"));

            Regex regex = null;

            foreach (KeyValuePair<string, string> c in pCaracteresEspeciais)
            {
                // A new Regex is compiled for every pair on every call, because the patterns are
                // only known once the list has been built.
                regex = new Regex(c.Value);
                texto = regex.Replace(texto, c.Key);
            }

            // Trim removes the leading and trailing spaces that the whitespace rules may have
            // produced. Inner runs of spaces stay as they are.
            return texto.Trim();
        }
    }

    public class DebugUtils
    {
        /// <summary>
        /// Writes the message to standard output, where it is only visible when a console is
        /// attached.
        /// </summary>
        public static void Print(string msg)
        {
            System.Console.WriteLine(msg);
        }
    }

    public class ImpressaoDivisaoString
    {
        /// <summary>
        /// Divide a String em substrings com "CaracteresPorLinha" posições e retorna a lista.
        /// </summary>
        /// <param name="Texto">String</param>
        /// <param name="CaracteresPorLinha">int</param>
        public static List<String> DividirString(string Texto, int CaracteresPorLinha)
        {
            // Cuts Texto into consecutive pieces of CaracteresPorLinha characters, and the last
            // piece takes whatever is left. For example, "ABCDEFG" with 3 gives "ABC", "DEF" and
            // "G". An empty Texto gives an empty list, and a null Texto throws at Texto.Length.
            List<string> s = new List<string>();

            int sCaracteresPorLinha = CaracteresPorLinha;
            int sTamanhoTexto = Texto.Length;
            int sTamanhoCortado = 0;

            while (sTamanhoCortado < sTamanhoTexto)
            {
                // Shrinks the width only for the final piece, so Substring never reads past the
                // end of the text. With "ABCDEFG" and 3, the third pass has cut 6 characters, 6 +
                // 3 > 7, so the width becomes 1.
                if ((sTamanhoCortado + sCaracteresPorLinha) > sTamanhoTexto)
                {
                    sCaracteresPorLinha = (sTamanhoTexto - sTamanhoCortado); //Divide a string em quantas linhas ela ocupar
                }

                s.Add(Texto.Substring(sTamanhoCortado, sCaracteresPorLinha));

                // Advancing by the width just used makes the loop end exactly when the whole text
                // has been consumed.
                sTamanhoCortado += sCaracteresPorLinha;
            }

            return s;
        }
    }
}

namespace Mireria.Api.TEF.Util
{
    /// <summary>
    /// KeyPress filters for numeric text boxes. Each method returns false to accept the key and
    /// true to reject it. The optional t is the text already in the field.
    /// </summary>
    static class DigitacaoNumerica
    {
        /// <summary>
        /// Accepts digits, Enter (13), Backspace (8) and a comma (44) only when t has no comma yet,
        /// so at most one decimal comma is kept. It rejects '.' and every other key, including '-'
        /// (45) and '/' (47).
        /// </summary>
        public static bool NumerosComPontuacao(KeyPressEventArgs e, string t = "")
        {
            // The '&' operator does not short-circuit, so t.Contains runs for every key, and t
            // must not be null even when the key is not a comma.
            if (e.KeyChar == ',' & t.Contains(","))
                return true;
            if (e.KeyChar == '.')
                return true;

            // The cases are character codes: 13 Enter, 8 Backspace, 44 ',', 46 '.', 48–57 the
            // digits '0'–'9', 45 '-' and 47 '/'.
            switch ((int)e.KeyChar)
            {
                case 13:
                    return false;
                case 46:
                    return false;
                case 8:
                    return false;
                case 44:
                    return false;
                case 48:
                case 49:
                case 50:
                case 51:
                case 52:
                case 53:
                case 54:
                case 55:
                case 56:
                case 57:
                    return false;
                case 45:
                    return true;
                case 47:
                    return true;
                default:
                    return true;
            }
        }

        /// <summary>
        /// Accepts only digits, Enter and Backspace. Both '.' and ',' are rejected by the first
        /// test, before the switch is reached.
        /// </summary>
        public static bool Numeros(KeyPressEventArgs e, string t = "")
        {
            if (e.KeyChar == '.' | e.KeyChar == ',')
                return true;

            switch ((int)e.KeyChar)
            {
                case 13:
                    return false;
                case 46:
                    return false;
                case 8:
                    return false;
                case 44:
                    return false;
                case 48:
                case 49:
                case 50:
                case 51:
                case 52:
                case 53:
                case 54:
                case 55:
                case 56:
                case 57:
                    return false;
                case 45:
                    return true;
                case 47:
                    return true;
                default:
                    return true;
            }
        }

        /// <summary>
        /// Works like NumerosComPontuacao, but also rejects a digit once the text after the comma
        /// already holds exactly two characters, which caps the value at two decimal places.
        /// </summary>
        public static bool NumerosComPontuacaoDuasCasas(KeyPressEventArgs e, string t = "")
        {
            if (e.KeyChar == ',' & t.Contains(","))
                return true;
            if (e.KeyChar == '.')
                return true;
            switch ((int)e.KeyChar)
            {
                case 13:
                    return false;
                case 46:
                    return false;
                case 8:
                    return false;
                case 44:
                    return false;
                case 48:
                case 49:
                case 50:
                case 51:
                case 52:
                case 53:
                case 54:
                case 55:
                case 56:
                case 57:
                    // The count of decimals looks only at t, not at the caret position. For
                    // example, with t = "12,34" and the key '5', the part after the comma is "34",
                    // its length is 2, and the digit is rejected. With t = "12,3" the length is 1,
                    // so the digit is accepted.
                    if (t.Contains(","))
                    {
                        short i = 0;
                        i = (short)t.Substring(t.IndexOf(",") + 1).Length;
                        if (i == 2)
                        {
                            return true;
                        }
                    }
                    return false;
                case 45:
                    return true;
                case 47:
                    return true;
                default:
                    return true;
            }
        }
    }
}
