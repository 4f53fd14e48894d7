/*
 * Starts an update check for a named application and blocks the caller until no process named
 * AutoUpdater is running. The constructor stores its arguments, hooks handlers onto the static
 * AutoUpdater events, and calls StartAplicativos. It then polls the process list in a loop. When
 * an update is found, the handler launches AutoUpdater.exe from the executing assembly's folder.
 * It passes the quoted application name, the update URL and the quoted migration flag.
 */
using System;
using System.Globalization;
using System.IO;
using System.Windows.Forms;
using System.Diagnostics;

namespace AutoUpdaterDotNET.AutoGerenciado
{
    public class VerificaAtualizacaoAplicativos
    {
        private string _NomeAplicativo { get; set; }
        private string _URLAtualizacao { get; set; }
        private bool   _FecharAplicacao { get; set; }
        private string _CaminhoAppQueSeraAberto { get; set; }
        private bool   _isMicrosoftAccess = false;
        private bool   _reabrirAplicacao = false;
        private bool _performMigration = false;


        /// <summary>
        /// The whole check runs inside the constructor, so creating an instance does not return
        /// until the polling loop below ends.
        /// </summary>
        public VerificaAtualizacaoAplicativos(string appName, string urlAtualizacao, string caminhoAppQueSeraAberto = "", bool isMicrosoftAccess = false,bool migration = false)
        {
            _NomeAplicativo = appName;
            _URLAtualizacao = urlAtualizacao;
            _FecharAplicacao = false;
            _CaminhoAppQueSeraAberto = caminhoAppQueSeraAberto;
            _isMicrosoftAccess = isMicrosoftAccess;
            _performMigration = migration;

            ProcessoDeAtualizacaoAplicativos();

            // Each pass overwrites _FecharAplicacao with the process check. The loop therefore
            // ends only once no process named AutoUpdater is found, whatever the not-found handler
            // set before.
            while (!_FecharAplicacao)
            {
                _FecharAplicacao = VerificarSeOupdateEstaFechado();
            }
        }
        private void ProcessoDeAtualizacaoAplicativos()
        {
            AutoUpdater.CurrentCulture = CultureInfo.CreateSpecificCulture("pt");
            // Handlers are added with +=, so each new instance adds another subscription to the
            // shared static events.
            AutoUpdater.UpdateFinded += EventoAtualizacaoEncontradaAccess;
            AutoUpdater.UpdateNotFinded += EventoAtualizacaoNaoEncontrada;
            AutoUpdater.StartAplicativos(_NomeAplicativo, _URLAtualizacao, "");
        }
        private void EventoAtualizacaoNaoEncontrada()
        {
            _FecharAplicacao = true;
        }
        private void EventoAtualizacaoEncontradaAccess()
        {
            Process processoAtual;
            processoAtual = Process.GetCurrentProcess();
            AbrirAtualizadorAplicativos(processoAtual);
        }
        private void AbrirAtualizadorAplicativos(Process ProcessoAtual)
        {
            // The updater path comes from the executing assembly's location, turned into a local
            // path through Uri, so AutoUpdater.exe is expected beside this library.
            var callingDirectory = new Uri(System.Reflection.Assembly.GetExecutingAssembly().Location);
            var directory = Path.GetDirectoryName(callingDirectory.LocalPath.ToString());
            var executable = directory + System.IO.Path.DirectorySeparatorChar + "AutoUpdater.exe";

            ProcessStartInfo processStartInfo = new ProcessStartInfo();
            // FileName holds only the bare file name; the assembly folder is given as
            // WorkingDirectory.
            processStartInfo.FileName = Path.GetFileName(executable);
            processStartInfo.WorkingDirectory = Path.GetDirectoryName(executable);
            // Example: appName app.exe, URL U and migration true give "app.exe" U "True", since
            // bool.ToString yields True or False. The URL is not quoted, so it stays one argument
            // only if it has no spaces.
            processStartInfo.Arguments = "\"" + _NomeAplicativo + "\" " + _URLAtualizacao + " \"" + _performMigration.ToString() +"\"";
            // The argument line is written to the log by wrapping it in a new Exception.
            LogException.Main(new Exception("PSI Argumentos: "+processStartInfo.Arguments), string.Empty);
            Process.Start(processStartInfo);

        }

        /// <summary>
        /// Kills every process whose name equals the given string.
        /// </summary>
        private void FecharAplicativoASerAtualizado(String ProcessoAtual)
        {
            Process[] ListaDeProcessos;
            ListaDeProcessos = Process.GetProcessesByName(ProcessoAtual);
            foreach (Process item in ListaDeProcessos)
            {
                item.Kill();
            }
        }
        /// <summary>
        /// Calls Start on each process found under the current process's name.
        /// </summary>
        private void AbrirAplicativoAtualizado(Process ProcessoAtual)
        {
            Process[] ListaDeProcessos;
            ListaDeProcessos = Process.GetProcessesByName(ProcessoAtual.ProcessName);
            foreach (Process item in ListaDeProcessos)
            {
                item.Start();
            }
        }
        /// <summary>
        /// Returns false as soon as one process named AutoUpdater exists, and true when the list is
        /// empty.
        /// </summary>
        private bool VerificarSeOupdateEstaFechado()
        {
            Process[] ListaDeProcessos;
            ListaDeProcessos = Process.GetProcessesByName("AutoUpdater");
            foreach (var item in ListaDeProcessos)
            {
                return false;
            }
            return true;
        }
    }
}
