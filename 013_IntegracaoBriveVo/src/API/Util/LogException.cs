/*
 * Appends exception details to a text log in a LOG folder under the application base directory,
 * and can open that log in Notepad. Main creates the folder and the file when needed and renames
 * the file once it grows past the size limit. It then writes the message, stack trace, Data keys
 * and a timestamp. Any failure while logging is swallowed.
 */
using System;
using System.Diagnostics;
using System.IO;

namespace IntegracaoBriveVo.API.Util
{
    public class LogException
    {
        /// <summary>
        /// Built from the base directory with backslash separators.
        /// </summary>
        private static readonly String path = AppDomain.CurrentDomain.BaseDirectory + "\\LOG\\integrationlog.txt";

        /// <summary>
        /// msg replaces ex.Message when it is not empty. If ex is null and msg is empty, reading
        /// ex.Message throws inside the try, the catch swallows it, and nothing is written.
        /// </summary>
        public static void Main(Exception ex, string msg = "")
        {
            try
            {
                string pathDirectoryCreate = Directory.GetParent(LogException.path).FullName;
                if (!Directory.Exists(pathDirectoryCreate))
                {
                    Directory.CreateDirectory(pathDirectoryCreate);
                }
                if (File.Exists(path))
                {
                    var fileInfo = new FileInfo(path);
                    // 2560 * 1024 = 2,621,440 bytes. Renaming frees the original name so the next
                    // step starts a new file. A roll at 14:05 gives a suffix ending in _02-05,
                    // because hh is the 12-hour clock.
                    if (fileInfo.Length > 2560 * 1024)
                    {
                        File.Move(path, path.Replace("integrationlog.txt", "integrationlog_" + DateTime.Today.ToString("yyyy-MM-dd") + "_" + DateTime.Now.ToString("hh-mm") + ".txt"));
                    }
                }

                if (!File.Exists(path))
                {
                    FileStream fs = new FileStream(path, FileMode.CreateNew);
                    fs.Close();
                }


                using (StreamWriter writer = new StreamWriter(path, true))
                {
                    writer.WriteLine(string.IsNullOrEmpty(msg) ? ex.Message : msg);
                    if (ex != null)
                    {
                        writer.WriteLine(ex.StackTrace);
                        writer.WriteLine("Detalhe da atividade");
                        writer.WriteLine("============================================");
                        // Only the keys of ex.Data are written, not their values.
                        foreach (string key in ex.Data.Keys)
                        {
                            writer.WriteLine(key);
                        }
                    }
                    writer.WriteLine("============================================");
                    writer.Write("As: ");
                    writer.WriteLine(DateTime.Now);
                    writer.Close();
                }
            }
            catch (Exception)
            {

            }

        }

        public static void ExibirUpdateLog()
        {
            try
            {
                // Opens the current log in Notepad. If the start fails, the exception is logged
                // through Main.
                Process.Start("notepad.exe", path);
            }
            catch (Exception exception)
            {
                Main(exception);
            }
        }


    }
}
