using System;
using System.Collections.Generic;
using System.IO;

namespace Mireria.ApiFiscal.Util
{
    /// <summary>
    /// Checks that the NFC-e folder can be created, written and cleaned; returns one line per
    /// problem found (an empty list when all is well).
    /// </summary>
    public class TestePermissaoPasta
    {
        public static List<string> TestarPermissao(string pasta)
        {
            var problemas = new List<string>();
            try
            {
                Directory.CreateDirectory(pasta);
                string arquivo = Path.Combine(pasta, "teste-permissao.tmp");
                File.WriteAllText(arquivo, "teste");
                File.ReadAllText(arquivo);
                File.Delete(arquivo);
            }
            catch (Exception ex)
            {
                problemas.Add(string.Format("Sem permissão na pasta {0}: {1}", pasta, ex.Message));
            }
            return problemas;
        }
    }
}
