/*
 * Builds the HTTP Basic authentication value by joining username and password with a colon,
 * encoding the result and returning its Base64 text.
 */
using System;
using System.Text;

namespace CalraRio.ApiManager.Util
{
    internal static class EncodingConvert
    {
        /// <summary>
        /// Retorna string em base64.
        /// </summary>
        /// <param name="username"></param>
        /// <param name="password"></param>
        /// <returns></returns>
        internal static string GetToBase64(string username, string password)
        {
            // ISO-8859-1 maps each character to a single byte; characters outside it are replaced
            // by the encoder's fallback.
            Encoding sEncoding = Encoding.GetEncoding("ISO-8859-1");
            byte[] bytes = sEncoding.GetBytes(username + ":" + password);
            string encoded = Convert.ToBase64String(bytes);

            return encoded;
        }
    }
}
