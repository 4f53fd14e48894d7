using Mireria.Configuracao;
using System;
using System.IO;

namespace Mireria.ApiFiscalNFeManager.Util
{
    /// <summary>
    /// Classe que faz a manutenção do arquivo LOG de erros da aplicação
    /// </summary>
    public class NeverStopLog
    {
        private static string path = Informacoes.PastaExecutavel() + "\\LOG\\neverstoplog.txt";
        /// <summary>
        /// Registra o LOG de erro da aplicação no arquivo neverstoplog.txt
        /// </summary>
        /// <param name="ex">Exceção ocorrida</param>
        /// <param name="msg">Mensagem adicional informativa</param>
        public static void Main(int numeroNfce,string serie,string msg, Exception ex)
        {
            try
            {
                //Verifica se exite a pasta do LOG
                string dir = Directory.GetParent(path).FullName;
                if (!Directory.Exists(dir))
                {
                    Directory.CreateDirectory(dir);
                }

                //Verifica se o tamanho do arquivo é maior que 2,5MB        
                if (File.Exists(path))
                {
                    FileInfo fi = new FileInfo(path);
                    // 2.5 MB is 2,621,440 bytes. Past that, the file is renamed with today's date
                    // and a new one is started.
                    if (fi.Length > (long)(2.5 * 1024 * 1024))
                    {
                        // When a file with today's date already exists, the time of day is added to the name.
                        string destino = path.Replace("neverstoplog.txt", "neverstoplog_" + DateTime.Today.ToString("yyyy-MM-dd") + ".txt");
                        if (File.Exists(destino)) destino = path.Replace("neverstoplog.txt", "neverstoplog_" + DateTime.Now.ToString("yyyy-MM-dd_HHmmss") + ".txt");
                        File.Move(path, destino);
                    }
                }

                // verifica se o arquivo não existe para criá-lo.
                if (!File.Exists(path))
                {
                    FileStream fs = new FileStream(path, FileMode.CreateNew);
                    fs.Close();
                }

                using (var sw = new StreamWriter(path, true))
                {
                    sw.WriteLine(string.Format("Número nfce: {0}, serie nfce {1}", numeroNfce, serie));
                    // escreve na mensagem ex informada como parametro
                    sw.WriteLine("Mensagem:"+msg);
                    // ex must not be null. A NullReferenceException here is swallowed and the
                    // entry is cut short.
                    sw.WriteLine("Mensagem Exceção:" + ex.Message);

                    // escreve o LOG de stacktrace da exceção
                    sw.WriteLine(ex.StackTrace);
                    sw.WriteLine("Detalhe do erro.");
                    sw.WriteLine("============================================");
                    foreach (string key in ex.Data.Keys)
                    {
                        sw.WriteLine(key);
                    }

                    sw.WriteLine("============================================");
                    sw.Write("As: ");
                    // escrever a data do dia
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
