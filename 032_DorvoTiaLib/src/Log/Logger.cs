/*
 * Appends exception reports to a text log in a Log folder beside the running executable, and saves
 * API responses there as indented JSON. GravarLog first prepares and rotates the file, then
 * appends; its own failures only reach the debug output. ExibirLog opens the log or its folder,
 * and GravarResposta picks per call between one last-response file and dated per-response files.
 */
using System;
using System.IO;
using System.Diagnostics;
using Newtonsoft.Json;

namespace DorvoTia.Lib.Log
{
    public class Logger
    {
        /// <summary>
        /// Computed once for the type: the main module's folder plus
        /// Log\brivevo_integration_log.txt, shared by every member.
        /// </summary>
        private static readonly string path = Path.GetDirectoryName(Process.GetCurrentProcess().MainModule?.FileName) + @"\Log\brivevo_integration_log.txt";
        /// <summary>
        /// Rotation replaces this name plus .txt inside path, so it has to match the file name used
        /// there.
        /// </summary>
        private const string FileName = "brivevo_integration_log";

        /// <summary>
        /// Grava um log de erro no arquivo log.txt
        /// </summary>
        /// <param name="ex">Um objeto Exception contendo as informações de erro</param>
        /// <param name="msg">Uma mensagem de erro extra a ser gravada</param>
        /// <param name="setDate">Indica se a data e hora devem ser gravadas</param>
        public static void GravarLog(Exception ex, string msg = "", bool setDate = true)
        {
            try
            {
                // Runs first so the folder exists and an oversized file is renamed before anything
                // is appended.
                CriarArquivoLog(FileName, path);
                EscreverArquivo(ex, msg, setDate, path);
            }
            catch (Exception e)
            {
                // Failures while logging are sent to the debug output, not back into this method.
                Debug.WriteLine(e);
            }
        }
        private static void CriarArquivoLog(string nomearquivo, string path)
        {
            //Verifica se a pasta Log existe.
            var di = Directory.GetParent(path)?.FullName;
            if (!Directory.Exists(di))
            {
                Directory.CreateDirectory(di);
            }

            //Verifica o tamanho do arquivo de log
            if (File.Exists(path) && new FileInfo(path).Length > 2621440) // 2,5 Mb
            {
                // A 3 MB log becomes brivevo_integration_log_ plus the yyyyMMdd_HHmm stamp, which
                // frees path so the check below creates a fresh empty file.
                File.Move(path, path.Replace(nomearquivo + ".txt", nomearquivo + "_" + DateTime.Now.ToString("yyyyMMdd_HHmm") + ".txt"));
            }

            //Verifica se o arquivo log.txt já existe, caso contrário constroi.
            if (File.Exists(path)) return;
            var arquivoLog = new FileStream(path, FileMode.CreateNew);
            arquivoLog.Close();
        }

        /// <summary>
        /// Escreve as informações enviadas para o método no arquivo de log.txt
        /// </summary>
        /// <param name="ex">Um objeto Exception com as informações de erro</param>
        private static void EscreverArquivo(Exception ex, string msg, bool setDate, string path)
        {
            // Append mode adds each report after the earlier ones.
            using (var sw = new StreamWriter(path, true))
            {
                sw.WriteLine("");
                sw.WriteLine("* * * * * * * *");

                // A given message replaces the exception message on this line, though the detail
                // block still writes the exception message.
                sw.WriteLine(string.IsNullOrEmpty(msg) ? ex.Message : msg);
                if (ex != null)
                {
                    if (ex.InnerException != null)
                    {
                        // The inner exception is written in full, and then the outer stack trace
                        // is left out.
                        sw.WriteLine(ex.InnerException);
                    }
                    else
                    {
                        sw.WriteLine(ex.StackTrace);
                    }

                    sw.WriteLine("Detalhe do erro");
                    sw.WriteLine("============================================");
                    sw.WriteLine(ex.Message);
                    // Only the keys of Data are written, not their values.
                    foreach (var item in ex.Data.Keys)
                    {
                        sw.WriteLine(item);
                    }

                    sw.WriteLine("============================================");

                }
                if (setDate)
                {
                    sw.Write("As: ");
                    sw.WriteLine(DateTime.Now);
                }

                sw.Close();
            }
        }

        public static void ExibirLog()
        {
            // Uses the bool overload with false, so the log file itself is opened, not the folder.
            ExibirLog(false);
        }

        public static void ExibirLog(bool abrirPasta = false)
        {
            try
            {
                if (abrirPasta)
                {
                    string dir = Path.GetDirectoryName(path);
                    if (!string.IsNullOrEmpty(dir))
                    {
                        Process.Start(dir);
                    }
                }
                else
                {
                    // An empty file is created so there is always something to open.
                    if (!File.Exists(path))
                    {
                        var txt = File.Create(path);
                        txt.Close();
                    }

                    Process.Start(path)?.Close();
                }
            }
            catch (Exception ex)
            {
                // The error is logged, then rethrown wrapped with a fixed message so callers still
                // see it.
                Logger.GravarLog(ex);
                throw new Exception("Erro ao abrir o arquivo de LOG.", ex);
            }
        }
        
        
        public static void GravarResposta(string respostaJson, string provider = "")
        {
            bool log = false;
            try
            {
                // Only providers starting with this prefix can switch to per-response files, after
                // loading the configuration and reading the flag; others, including the empty
                // default, write the single file.
                if (provider.StartsWith("/softauth/api/v2"))
                {
                    DorvoTia.Lib.Utils.ConfigLoader.LoadConfig();
                if (Mireria.Configuracao.MireriaConfig.BRIVEVO_GravarLogs)
                log = true; 
                }
                
                // Reserializing the parsed JSON indents it; invalid JSON throws here, so no file
                // is written.
                string responseJsonIdentado = JsonConvert.SerializeObject(JsonConvert.DeserializeObject(respostaJson), Formatting.Indented);

                string basePath = Path.Combine(Path.GetDirectoryName(path));
                string filePath = Path.Combine(basePath, "brivevo_integration_lastResponse.json");
                
                if (!Directory.Exists(Path.GetDirectoryName(filePath)))
                {
                    Directory.CreateDirectory(Path.GetDirectoryName(filePath));
                }
                
                if (log)
                {
                    // Per-response files go into year, month and day subfolders, named with the
                    // time to the second.
                    string logDirectory = Path.Combine(Path.GetDirectoryName(path), DateTime.Now.ToString("yyyy"), DateTime.Now.ToString("MM"), $"{DateTime.Now.ToString("dd")}");
                    if (!Directory.Exists(logDirectory))
                    {
                        Directory.CreateDirectory(logDirectory);
                    }
                    string logFilePath = Path.Combine(logDirectory, "response_"+DateTime.Now.ToString("yyyyMMdd_HHmmss")+".json");
                    File.WriteAllText(logFilePath, responseJsonIdentado);
                }
                else
                {
                    // Overwritten on every call, so it holds only the latest response.
                    File.WriteAllText(filePath, responseJsonIdentado);
                }
            }
            catch (Exception e)
            {
                // Errors are appended to the text log instead of reaching the caller.
                GravarLog(e, "Erro ao gravar a resposta no arquivo last_response.json.");
            }
            
        }
    }
}
