using System;
using System.IO;
using System.Windows.Forms;
using System.Collections.Generic;
using AutoUpdaterDotNET.Models;
using AutoUpdaterDotNET.Controllers.Util;

namespace AutoUpdaterDotNET.Controllers
{
    /// <summary>
    /// Restores files after an update, limited to paths that stay inside the expected folders.
    /// </summary>
    public static class Downgrade
    {
        /// <summary>
        /// Mensagem caso informe o caminho invalido.
        /// </summary>
        private const string MsgFolderInvalid = "Parametro Inválido. Verifique se está preenchido e se o caminho Existe.";

        /// <summary>
        /// Verifica se o caminho informado fica dentro da pasta informada.
        /// </summary>
        private static bool EstaDentroDaPasta(string caminho, string pasta)
        {
            // The separator is appended so a sibling such as "C:\\App2" does not pass as lying
            // inside "C:\\App".
            var pastaCompleta = Path.GetFullPath((pasta ?? string.Empty) + Path.DirectorySeparatorChar);
            var caminhoCompleto = Path.GetFullPath(caminho);
            return caminhoCompleto.StartsWith(pastaCompleta, StringComparison.OrdinalIgnoreCase);
        }

        /// <summary>
        /// Mudando a versão do Backup moveda para a Aplicação, ou seja, retornando uma Versão mais antiga.
        /// </summary>
        /// <param name="caminhoArquivoModels">Lista que é retornada do arquivo Json que informa o caminha Versao(que mudamos no arquivo de Atualização).Json</param>
        /// <param name="folderNameSystemApp">Pasta do Mireria(Aplicação inplementada).</param>
        public static void Backup(List<CaminhoArquivoModel> caminhoArquivoModels, String folderNameSystemApp)
        {
            LogException.Main(new Exception("+++++++++++++++++++++++++++++++++++++++++++++++++++++++++"), string.Empty);
            LogException.Main(new Exception("Iniciando Downgrade da Rotina de Backup."), string.Empty);
            DeleteFiles(caminhoArquivoModels, folderNameSystemApp);
        }
        /// <summary>
        ///Deletando os arquivos na Pasta passada.
        /// </summary>
        /// <param name="caminhoArquivoModels">Lista que é retornada do arquivo Json que informa o caminha Versao(que mudamos no arquivo de Atualização).Json</param>
        /// <param name="folderNameSystemApp">Pasta do Mireria(Aplicação inplementada).</param>
        private static void DeleteFiles(List<CaminhoArquivoModel> caminhoArquivoModels, String folderNameSystemApp)
        {
            LogException.Main(new Exception("Iniciando Deleção dos arquivos."), string.Empty);
            try
            {
                string NameFile, PastaArquivoDeOrigem;
                foreach (var file in caminhoArquivoModels)
                {
                    NameFile = file.NomeArquivo;
                    // CaminhoArquivo may contain ".." segments, which is why the check below
                    // resolves the full path.
                    PastaArquivoDeOrigem = (folderNameSystemApp + System.IO.Path.DirectorySeparatorChar + file.CaminhoArquivo + System.IO.Path.DirectorySeparatorChar + NameFile);

                    if (!EstaDentroDaPasta(PastaArquivoDeOrigem, folderNameSystemApp))
                    {
                        LogException.Main(new Exception(">> Caminho fora da pasta da Aplicação ignorado: " + PastaArquivoDeOrigem + "."), string.Empty);
                        continue;
                    }

                    LogException.Main(new Exception("Acessando a Pasta " + PastaArquivoDeOrigem + "."), string.Empty);
                    LogException.Main(new Exception("Iniciando ações para o arquivo " + NameFile + "."), string.Empty);

                    LogException.Main(new Exception(">> Verificando se o arquivo " + NameFile + " Existe."), string.Empty);
                    if (File.Exists(PastaArquivoDeOrigem))
                    {
                        LogException.Main(new Exception(">> Arquivo localizado. Deletando o arquivo " + NameFile + " ..."), string.Empty);
                        File.Delete(PastaArquivoDeOrigem);
                        LogException.Main(new Exception(">> Arquivo " + NameFile + " deletado com Sucesso."), string.Empty);

                        // After each deletion, empty parent folders are removed upward until a
                        // folder that still holds content is reached.
                        FilePathManipulation.DeleteFoldersFull(Directory.GetParent(PastaArquivoDeOrigem).FullName);                        
                    }
                    else
                        LogException.Main(new Exception(">> Não localizamos o arquivo: " + NameFile + "."), string.Empty);
                }
            }
            catch (Exception ex)
            {
                LogException.Main(new Exception("Erro no Downgrade.Deletar: " + ex.Message + "."), string.Empty);
                // Only the message is rethrown; the original stack trace is lost.
                throw new Exception(ex.Message);
            }
        }
        /// <summary>
        /// Mudando a versão do Backup movendo para a Aplicação, ou seja, retornando uma Versão mais antiga e, posteriormente, Deletando o backup do arquivo Json Atualizador.
        /// </summary>
        /// <param name="caminhoArquivoModels">Lista que é retornada do arquivo Json que informa o caminha Versao(que mudamos no arquivo de Atualização).Json</param>
        /// <param name="folderNameBackup">Pasta que pega o Backup para substituir na Aplicação.</param>
        /// <param name="folderNameSystemApp">Pasta do Mireria(Aplicação inplementada).</param>
        /// <param name="folderNameUpdateTemp">Local que executaremos exclusão dos arquivos Moveda pelo Json Atualizador</param>
        public static void Update(List<CaminhoArquivoModel> caminhoArquivoModels, String folderNameBackup, String folderNameSystemApp, String folderNameUpdateTemp = "")
        {
            LogException.Main(new Exception("+++++++++++++++++++++++++++++++++++++++++++++++++++++++++"), string.Empty);
            LogException.Main(new Exception("Iniciando Downgrade da Rotina de Update."), string.Empty);
            bool copiaConcluida = false;
            try
            {
                string Origem, Destino, NameFile, PastaArquivoDeOrigem;
                foreach (var file in caminhoArquivoModels)
                {
                    NameFile = file.NomeArquivo;

                    // Path.Combine discards the base folder when CaminhoArquivo is rooted; the
                    // containment check below rejects that case.
                    PastaArquivoDeOrigem = Path.Combine(folderNameBackup, file.CaminhoArquivo);
                    Origem = Path.Combine(PastaArquivoDeOrigem, NameFile);
                    Destino = Path.Combine(folderNameSystemApp, file.CaminhoArquivo);
                    Destino = Path.Combine(Destino, NameFile);

                    if (!EstaDentroDaPasta(Origem, folderNameBackup) || !EstaDentroDaPasta(Destino, folderNameSystemApp))
                    {
                        LogException.Main(new Exception(">> Caminho fora da pasta esperada ignorado para o arquivo: " + NameFile + "."), string.Empty);
                        continue;
                    }

                    LogException.Main(new Exception(">> Acessando a Pasta " + PastaArquivoDeOrigem + "."), string.Empty);
                    LogException.Main(new Exception("Iniciando ações para o arquivo " + NameFile + "."), string.Empty);

                    LogException.Main(new Exception(">> Verificando se o arquivo " + NameFile + " Existe."), string.Empty);
                    if (File.Exists(Origem))
                    {
                        LogException.Main(new Exception(">> Copiando Arquivo: " + NameFile + "."), string.Empty);
                        // Replace removes every occurrence of the name, including any in folder
                        // names, so this only affects the log text.
                        LogException.Main(new Exception(">>> De: " + Origem.Replace(NameFile, "") + "."), string.Empty);
                        LogException.Main(new Exception(">>> Para: " + Destino.Replace(NameFile, "") + "."), string.Empty);

                        // Overwrites the application file; a locked target throws an exception,
                        // which is logged and skipped together with all remaining entries.
                        File.Copy(Origem, Destino, true);

                        LogException.Main(new Exception(">> Arquivo " + NameFile + " copiado com Sucesso."), string.Empty);
                    }
                    else
                        LogException.Main(new Exception(">> Não localizamos o arquivo: " + NameFile + "."), string.Empty);
                }
                copiaConcluida = true;
            }
            catch (Exception ex)
            {
                // Copy errors are logged and rethrown; the cleanup in the finally block is skipped.
                LogException.Main(new Exception("Erro no Downgrade.Backup: " + ex.Message + "."), string.Empty);
                throw;
            }
            finally
            {
              try{
                  // The cleanup runs only after all copies succeed and when a temp folder is given.
                  if (copiaConcluida && !string.IsNullOrEmpty(folderNameUpdateTemp))
                      DeleteFiles(caminhoArquivoModels, folderNameUpdateTemp);
              }  
              catch (Exception){
                  throw;
              }
            }
        }
    }
}
