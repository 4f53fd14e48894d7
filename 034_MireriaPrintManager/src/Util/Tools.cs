using System;
using System.Collections.Generic;

namespace Mireria.PrintManager.Util
{
    public static class Tools
    {
        /// <summary>
        /// Splits the text into pieces of at most tamanho characters, in order, for one printed line each.
        /// </summary>
        public static List<string> DividirString(this string texto, int tamanho)
        {
            List<string> partes = new List<string>();
            for (int i = 0; i < texto.Length; i += tamanho)
                partes.Add(texto.Substring(i, Math.Min(tamanho, texto.Length - i)));
            return partes;
        }
    }
}
