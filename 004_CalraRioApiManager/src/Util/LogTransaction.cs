/*
 * Appends plain messages and exception details to two text files in a LOG folder beside the
 * application, and opens either file in Notepad. Both Main overloads follow the same steps. They
 * create the folder if needed, rename the current file aside once it passes a size limit, create
 * an empty file if none exists, and then append the entry followed by a separator and a timestamp.
 * Any exception while logging is swallowed, so callers never see a failure and the entry is lost.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Windows.Forms;

namespace CalraRio.ApiManager.Util
{
    public class LogTransaction
    {
        /// <summary>
        /// Caminho e nome do arquivo de log
        /// </summary>
        private static string pathAudit = AppDomain.CurrentDomain.BaseDirectory + "\\LOG\\integrationlog_audit.txt";
        private static string pathAuditErr = AppDomain.CurrentDomain.BaseDirectory + "\\LOG\\integrationlog_audit_Error.txt";
        /// <summary>
        /// Grava Log simples, sem tratativa de erro.
        /// </summary>
        /// <param name="msg"></param>
        public static void Main(string msg)
        {
            try
            {
                string path;
                // GetParent of the file path yields the LOG folder, which is created on first use.
                path = Directory.GetParent(pathAudit).FullName;
                if (!Directory.Exists(path))
                {
                    Directory.CreateDirectory(path);
                }

                if (File.Exists(pathAudit))
                {
                    FileInfo file = new FileInfo(pathAudit);


                    // With integer arithmetic, 1024*1024*525/200 = 550,502,400/200 = 2,752,512
                    // bytes; only a file larger than that is renamed aside.
                    if ((file.Length > 1024 * 1024 * 525 / 200)) // 2.5Mo
                    {
                        // The file is renamed with a suffix in the form _yyyy-MM-dd_hh-mm, where
                        // hh is the 12-hour clock, and later writes go to a fresh file.
                        File.Move(pathAudit, pathAudit.Replace(".txt", "_" + DateTime.Today.ToString("yyyy-MM-dd") + "_" + DateTime.Now.ToString("hh-mm") + ".txt"));
                    }
                }

                // Checked again after the rotation, because a moved file leaves the path empty.
                if (!File.Exists(pathAudit))
                {
                    FileStream fileStreamAudit = new FileStream(pathAudit, FileMode.CreateNew);
                    fileStreamAudit.Close();
                }

                // Salva o erro no LOG diário do sistema
                using (StreamWriter audit = new StreamWriter(pathAudit, true))
                {
                    // Entry layout: the message, a line of equals signs, then "As: " and the local
                    // time.
                    audit.WriteLine(msg);
                    audit.WriteLine("============================================");
                    audit.Write("As: ");
                    audit.WriteLine(DateTime.Now);
                    audit.Close();
                }
            }
            catch
            {
            }
        }

        /// <summary>
        /// Grava Log de erros.
        /// </summary>
        /// <param name="ex"></param>
        public static void Main(Exception ex)
        {

            try
            {
                string path;
                // Same folder creation, 2,752,512-byte limit and rename scheme as the plain log,
                // applied to the error file.
                path = Directory.GetParent(pathAuditErr).FullName;
                if (!Directory.Exists(path))
                {
                    Directory.CreateDirectory(path);
                }

                if (File.Exists(pathAuditErr))
                {
                    FileInfo file = new FileInfo(pathAuditErr);

                    if ((file.Length > 1024 * 1024 * 525 / 200)) // 2.5Mo
                    {
                        File.Move(pathAuditErr, pathAuditErr.Replace(".txt", "_" + DateTime.Today.ToString("yyyy-MM-dd") + "_" + DateTime.Now.ToString("hh-mm") + ".txt"));
                    }
                }
                if (!File.Exists(pathAuditErr))
                {
                    FileStream fileStreamAuditErr = new FileStream(pathAuditErr, FileMode.CreateNew);
                    fileStreamAuditErr.Close();
                }

                // Grava os erros Exceptions
                using (StreamWriter auditErr = new StreamWriter(pathAuditErr, true))
                {
                    // With a null exception, only an empty message line, the separator and the
                    // timestamp are written.
                    auditErr.WriteLine(ex?.Message);
                    if (ex != null)
                    {
                        auditErr.WriteLine(ex.StackTrace);
                        auditErr.WriteLine("Detalhe da atividade");
                        auditErr.WriteLine("============================================");
                        // Only the keys of ex.Data are written, not their values.
                        foreach (string item in ex.Data.Keys)
                        {
                            auditErr.WriteLine(item);
                        }
                    }
                    auditErr.WriteLine("============================================");
                    auditErr.Write("As: ");
                    auditErr.WriteLine(DateTime.Now);
                    auditErr.Close();
                }
            }
            catch
            {

            }
        }

        /// <summary>
        /// Abrir o arquivo de LOG normal no Bloco de Notas.
        /// </summary>
        public static void ExibirLog()
        {
            try
            {
                // If Notepad cannot be started, the exception is caught below, logged through
                // LogException and shown to the user in an error box.
                Process.Start("notepad.exe", pathAudit);
            }
            catch (Exception ex)
            {
                // Loga error.
                IntegracaoBriveVo.API.Util.LogException.Main(ex, "");
                MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// Abrir o arquivo de LOGE de erros no Bloco de Notas.
        /// </summary>
        public static void ExibirLogError()
        {
            try
            {
                // Works like ExibirLog but opens the error file.
                Process.Start("notepad.exe", pathAuditErr);
            }
            catch (Exception ex)
            {
                // Loga error.
                IntegracaoBriveVo.API.Util.LogException.Main(ex, "");
                MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }
    }
}
