using AutoUpdaterDotNET.AutoGerenciado;
using System;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Text;

namespace AutoUpdaterDotNET.AutoGerenciado
{
    /// <summary>
    /// Constructing this class starts the update check at once; the result arrives through
    /// AutoUpdater events.
    /// </summary>
    public class VerificaAtualizacao
    {
        /// <summary>
        /// Propriedade de Eventos lançado quando uma atualização é verificada
        /// </summary>
        public event Action<String> AtualizacaoVerificada;
        private string _nomeAplicativo { get; set; }
        private string _urlAtualizacao { get; set; }
        private string[] _argumentos { get; set; }

        /// <summary>
        /// Construtor da Classe Atualizacao
        /// </summary>
        [Obsolete("Estamos Substituindo pela Chamada VerificaAtualizacaoAplicativos, pois implementamos as ações especificas para ACCESS")]
        public VerificaAtualizacao(string nomeAplicativo, string urlAtualizacao,string[] args)
        {
            _nomeAplicativo = nomeAplicativo;
            _urlAtualizacao = urlAtualizacao;
            _argumentos = args;
            ProcessoDeAtualizacao();
        }
        /// <summary>
        /// Dispara os Eventos para a class do AutoUpdaterDotNET
        /// <f>EventoAtualizacaoEncontrada</f>
        /// <f>FazNada</f>
        /// </summary>
        private void ProcessoDeAtualizacao()
        {
            // Handlers are added to static events, so every new instance adds another subscription
            // that also stays alive.
            AutoUpdater.CurrentCulture = CultureInfo.CreateSpecificCulture("pt");
            AutoUpdater.UpdateFinded += EventoAtualizacaoEncontrada;
            AutoUpdater.UpdateNotFinded += FazNada;
            AutoUpdater.Start(_nomeAplicativo,_argumentos, _urlAtualizacao, false);
        }
        private void FazNada() //Nao faz nada
        {
        }
        private void EventoAtualizacaoEncontrada()
        {
            // For Mireria.exe the update is not started here; the serialized criteria are raised
            // to the subscriber, which decides when to call IniciarAtualizacao.
            if(Path.GetFileName(_nomeAplicativo) == "Mireria.exe")
            {
                var strAutoGerenciado = Newtonsoft.Json.JsonConvert.SerializeObject(AutoUpdater.Criterios);
                AtualizacaoVerificada?.Invoke(strAutoGerenciado);
            }
            else
                IniciarAtualizacao();
        }

        /// <summary>
        /// Função para Iniciar a Atualização do Aplicativo
        /// <f>AbrirAtualizador</f>
        /// <f>FecharAplicativoASerAtualizado</f>
        /// </summary>
        public void IniciarAtualizacao()
        {
            // The updater is started before the application closes, so it is already running when
            // the process exits.
            AbrirAtualizador();
            FecharAplicativoASerAtualizado();
        }

        //Métodos da Class
        private void FecharAplicativoASerAtualizado()
        {
            try
            {
                Process[] process;

                Process processoAtual = Process.GetCurrentProcess();
                // Matches every process with the current process name, including this one, and
                // kills them only when ForceUpdate is set.
                process = Process.GetProcessesByName(processoAtual.ProcessName);
                foreach(Process p in process){
                    if(AutoUpdater.ForceUpdate)
                        p.Kill();
                }
            }
            catch(Exception exp)
            {
                throw new Exception(exp.Message, exp);
            }
        }
        /// <summary>
        /// Monta a String que será passado para o Atualizador
        /// </summary>
        private void AbrirAtualizador()
        {
            StringBuilder argumentoStringBuilder  = new StringBuilder();

            //Passando os Argumentos recebidos no app que esta sendo atualizado
            if (_argumentos != null)
            {
                foreach (var item in _argumentos)
                {
                    string tmp = item;
                    // Arguments containing spaces are quoted so the updater receives them as
                    // single arguments; embedded quotes are not escaped.
                    if (item.Contains(" "))
                        tmp = '"' + item + '"';
                    argumentoStringBuilder.Append(tmp + " ");
                }
            }

            //tratando os argumentos para o "processo.startInfo"
            var argumentos    = argumentoStringBuilder?.ToString().TrimEnd();
            string argsProcess = string.Format("{0}{1}{2} {3}", '"', _nomeAplicativo, '"', _urlAtualizacao + (string.IsNullOrEmpty(argumentos) ? null : " " + argumentos));
            
            //Criando o Processo para Atualizar
            Process process = new Process();
            // AutoUpdater.exe is resolved relative to the application's folder, so it must be
            // installed beside the application.
            process.StartInfo.WorkingDirectory = Path.GetDirectoryName(_nomeAplicativo);
            process.StartInfo.FileName = "AutoUpdater.exe";
            process.StartInfo.Arguments = argsProcess;
            process.Start();
        }
    }
}
