using System.Collections.Generic;

namespace NFeManager.Impressao.Util
{
    /// <summary>
    /// The DANFE's line wrapping, under the name its files import: hands on to the print manager's
    /// Tools (034), which does the wrapping.
    /// </summary>
    public static class Tools
    {
        public static List<string> DividirString(string texto, int tamanho) => Mireria.PrintManager.Util.Tools.DividirString(texto, tamanho);
    }
}
