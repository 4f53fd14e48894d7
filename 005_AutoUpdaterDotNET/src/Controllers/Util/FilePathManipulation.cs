using System;
using System.Diagnostics;
using System.IO;
using System.Windows.Forms;

namespace AutoUpdaterDotNET.Controllers.Util
{
    public static class FilePathManipulation
    {
        /// <summary>
        /// Deletes the folder, then each parent that became empty, stopping at the first folder
        /// with content or at the limit folder, which is kept.
        /// </summary>
        public static void DeleteFoldersFull(string folderNameFull, string folderNameFullLimit = "") {
            if(folderNameFull == folderNameFullLimit)
                throw new Exception("Os parâmetros folderNameFull e folderNameFullLimit não podem ser iguais.");
            if (folderNameFull.Length == 0 || !Directory.Exists(folderNameFull))
                throw new Exception("Caminho da Pasta inválido: " + folderNameFull);

            var pastaCompleta = folderNameFull;            
            var pastaLimite = folderNameFullLimit;

            var pastaCaminhoOrigemArray = pastaCompleta.Split(Path.DirectorySeparatorChar);
            // The number of path segments caps how many levels can be climbed.
            for(int i = 0; i < pastaCaminhoOrigemArray.Length; i ++){

                var arquisvos = Directory.GetFiles(pastaCompleta, "*.*");
                var pastas    = Directory.GetDirectories(pastaCompleta);

                if (arquisvos.Length > 0 || pastas.Length > 0)
                    return;
            
                Directory.Delete(pastaCompleta);
                LogException.Main(new Exception(">> Pasta " + pastaCompleta + " deletado com Sucesso."), string.Empty);

                // At a drive root GetParent returns null, so climbing past it throws an exception.
                pastaCompleta = Directory.GetParent(pastaCompleta).FullName;

                if (pastaCompleta == pastaLimite)
                    return;
            }
        }
        /// <summary>
        /// Deletar o arquino passado pela String
        /// <param>arquivoFullName</param>
        /// <notes>Verificar se o arquivo não está em uso antes de chamar esse método.</notes>
        /// </summary>
        /// <param name="arquivoFullName">Deve conter o diretório completo e o arquivo.ex.: Deletar(@"nomePasta/abc.png")</param>
        public static void DeleteFile(String arquivoFullName)
        {
            LogException.Main(new Exception("Deletando o Arquivo da Pasta: " + arquivoFullName), string.Empty);
            try
            {
                if (File.Exists(arquivoFullName))
                    File.Delete(arquivoFullName);
                else
                    LogException.Main(new Exception(":-( Não localizamos o arquivo " + arquivoFullName), string.Empty);
            }
            catch(Exception err)
            {
                LogException.Main(new Exception(":-( Erro ao deletar Arquivo: " + arquivoFullName), string.Empty);
                LogException.Main(new Exception("Erro: " + err.Message), string.Empty);
            }
        }
       /// <summary>
       /// Verifica a versão do Arquivo atual com a Nova Versão passada.
       /// </summary>
       /// <param name="fileNameAtual">Arquivo com a Versão Atual</param>
       /// <param name="fileNameNovo">Arquivo para comparar a Versão</param>
        public static bool GetCompareVersionFile(String fileNameAtual, String fileNameNovo)
        {
            LogException.Main(new Exception("Verificando se iremos atualizar o arquivo: " + fileNameAtual), string.Empty);
            try
            {
                if (File.Exists(fileNameNovo))
                {
                    // Caso não tenha nenhum aruqivo na Aplicação de Origem, deverá atualizar o item.
                    if(!File.Exists(fileNameAtual))
                        return true;

                    FileVersionInfo atual = FileVersionInfo.GetVersionInfo(fileNameAtual);
                    FileVersionInfo novo = FileVersionInfo.GetVersionInfo(fileNameNovo);

                    // When either file has no version resource the file is always updated.
                    if (atual.FileVersion == null || novo.FileVersion == null)
                    {
                        // preferi atualizar o arquivo por causa versionamento engenharia
                        return true;
                    }

                    Version _versaoAtual = new Version(atual.FileMajorPart, atual.FileMinorPart, atual.FileBuildPart, atual.FilePrivatePart);
                    Version _versaoNova = new Version(novo.FileMajorPart, novo.FileMinorPart, novo.FileBuildPart, novo.FilePrivatePart);

                    return (_versaoAtual < _versaoNova);
                }
                else
                {
                    LogException.Main(new Exception(":-( Não localizamos o arquivo " + fileNameNovo), string.Empty);
                    return false;
                }
            }
            catch (Exception e)
            {
                LogException.Main(new Exception(":-( Erro na Verificação Arquivo: " + fileNameAtual), string.Empty);
                LogException.Main(new Exception("Erro: " + e.Message), string.Empty);
                return false;
            }
        }
 
        /// <summary>
        /// Copia o Aquivo de um Diretorio para outro.
        /// <notes>Verificar se o arquivo não está em uso antes de chamar esse método.</notes>
        /// </summary>
        /// <param name="De">Onde o arquivo esta</param>
        /// <param name="Para">Para onde deseja mover</param>
        public static void CopyFile(String De, String Para)
        {
            LogException.Main(new Exception("Arquivo atualizado sera Copiado de " + De + " para " + Para), string.Empty);

                try
                {
                     // Replace
                    De.Replace("\\\\","\\");
                    Para.Replace("\\\\", "\\");

                    //Garantir que a pasta de Destino realmente exista
                    var fileInfoPara = new FileInfo(Para);
                    // Creates the destination folder tree, so copies into new subfolders work.
                    Directory.CreateDirectory(fileInfoPara.DirectoryName);

                    // Copia o arquivo de uma pasta para outra.
                    if (File.Exists(De))
                        File.Copy(De, Para, true);
                    else
                        LogException.Main(new Exception(":-( Não localizamos o arquivo " + De + ":"), string.Empty);
                }
                catch(Exception e)
                {
                    LogException.Main(new Exception(":-( Erro ao Copiar Arquivo De: " + De + " Para: " + Para), string.Empty);
                    LogException.Main(new Exception("Erro: " + e.Message), string.Empty);

                    throw new Exception("Erro: " + e.Message);
                }
        }
    }
}
