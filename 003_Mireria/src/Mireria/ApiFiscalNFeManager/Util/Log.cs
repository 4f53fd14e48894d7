using Mireria.Configuracao;
using System;
using System.IO;

namespace Mireria.ApiFiscalNFeManager.Util
{
    /// <summary>
    /// Classe que faz a manutenção do arquivo LOG de erros da aplicação
    /// </summary>
    public class Log
    {
        /// <summary>
        /// The path is fixed once at type initialization, taken from the executable folder.
        /// </summary>
        private static string path = Informacoes.PastaExecutavel() + "\\LOG\\errorlog.txt";
        /// <summary>
        /// Registra o LOG de erro da aplicação no arquivo errorlog.txt
        /// </summary>
        /// <param name="ex">Exceção ocorrida</param>
        /// <param name="msg">Mensagem adicional informativa</param>
        public static void Main(Exception ex, string msg = "")
        {
            // Every failure is swallowed, so logging can never throw back into the caller.
            try
            {
                //Verifica se exite a pasta do LOG
                string dir = Directory.GetParent(path).FullName;
                if (!Directory.Exists(dir))
                {
                    Directory.CreateDirectory(dir);
                }
                // Verifica se o arquivo não existe para criá-lo.
                if (!File.Exists(path))
                {
                    FileStream fs = new FileStream(path, FileMode.CreateNew);
                    fs.Close();
                }

                using (var sw = new StreamWriter(path, true))
                {
                    // Escreve a mensagem ex informada como parametro
                    sw.WriteLine(String.IsNullOrEmpty(msg) ? ex.Message : msg);

                    // Escreve o LOG de stacktrace da exceção
                    sw.WriteLine(ex.StackTrace);
                    sw.WriteLine("Detalhe do erro");
                    sw.WriteLine("============================================");
                    // Only the keys of ex.Data are written. Mail adds entries whose key and value
                    // are the same text.
                    foreach (string key in ex.Data.Keys)
                    {
                        sw.WriteLine(key);
                    }

                    sw.WriteLine("============================================");
                    sw.Write("As: ");

                    // Escrever a data do dia
                    sw.WriteLine(DateTime.Now);
                    sw.Close();
                }
            }
            catch (Exception)
            {
            }
        }
    }
}
