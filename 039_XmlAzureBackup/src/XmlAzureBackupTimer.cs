/*
 * Polls the local queue every ten seconds and retries stored uploads. AtivarTimer sets the shared
 * static database, CNPJ and folder, then starts the timer if it is not running. Each tick builds
 * an XmlAzureBackup on the same folder and calls EnviarArquivo with Pendente true. Records that
 * upload are deleted, and failed ones stay for the next tick.
 */
using System;
using System.Linq;
using System.Timers;
using XmlAzureBackup.DataBase;

namespace XmlAzureBackup
{
    static public class XmlAzureBackupTimer
    {

        static BancoDadosLocal dbLocal { get; set; }
        static string CNPJ { get; set; }
        static Timer tm { get; set; }
        static string _caminhoParaSalvarBancoDeDadosXMLBackupTemp { get; set; }

        static public void AtivarTimer(string cnpj,  string caminhoParaSalvarBancoDeDadosXMLBackupTemp = "")
        {
            _caminhoParaSalvarBancoDeDadosXMLBackupTemp = caminhoParaSalvarBancoDeDadosXMLBackupTemp;
            dbLocal = new BancoDadosLocal(_caminhoParaSalvarBancoDeDadosXMLBackupTemp);
            CNPJ = cnpj;
            if (tm == null)
                tm = new Timer();

            if (!tm.Enabled)
            {
                tm.Interval = 10000;
                tm.Elapsed += Tm_Elapsed;
                tm.Start();
            }
        }

        private static void Tm_Elapsed(object sender, ElapsedEventArgs e)
        {
            Console.WriteLine("LiteDB - Lendo Registros no Banco de dados Local: ");
            var items = dbLocal.LerRegistros().Where(w => w.DataHoraAdicao < DateTime.Now.AddSeconds(30));

            foreach (var item in items)
            {
                Console.WriteLine("XMLAzureBackup - Enviando XML pendente...");
                // Each record gets a new instance, and the token cache lives on the instance, so
                // each record makes its own token request.
                XmlAzureBackup backup = new XmlAzureBackup(_caminhoParaSalvarBancoDeDadosXMLBackupTemp);
                backup.EnviarArquivo(item.LocalArquivo, CNPJ, true);
            }
        }
    }
}
