using System;
using System.Text;

namespace AlsaRex.Utils
{
    internal static class EncodingConvert
    {
        /// <summary>
        /// Esse método converte o ClientID e o ClientSecret em Base64 que deve ser usado no Header da requisição.
        /// </summary>
        internal static string GetToBase64(string username, string password)
        {
            return System.Convert.ToBase64String(Encoding.GetEncoding("ISO-8859-1").GetBytes(username + ":" + password));
        }
    }
}
