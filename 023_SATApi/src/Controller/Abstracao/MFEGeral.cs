/*
 * Drives an MFE device through the MFE_DLL_Elgin32 entry points and reports itself as MFE_CE. The
 * constructor copies the activation code and settings, then writes the configured input and output
 * folder paths into the current user's registry under Software\SEFAZ\Integrador\Config. Each
 * operation makes one native call and turns the returned pointer into a string with
 * SATUtils.GetStringFromPointer. Most calls pass a fixed integer literal as the first argument,
 * where the SAT classes pass a random number. ConsultarSAT first moves every top-level .xml file
 * in the output folder into its Backup subfolder, waiting for each file to be free.
 */
using Microsoft.Win32;
using SAT.Api.Controller.DLLs;
using SAT.Api.Models;
using System;
using System.IO;
using System.Threading;

namespace SAT.Api.Controller.Abstracao
{
    internal class MFEGeral : SATAbstracao
    {
        /// <summary>
        /// Read once from Configuracoes.CodigoDeAtivacao in the constructor and sent with every
        /// native call except ConsultarMFe.
        /// </summary>
        private string CodigoAtivacao;
        /// <summary>
        /// Kept so that the registry write and the Backup move can read MFeInputXML and
        /// MFeOutputXML.
        /// </summary>
        private SATReq _Configuracoes;

        internal MFEGeral(SATReq Configuracoes)
        {
            this.CodigoAtivacao = Configuracoes.CodigoDeAtivacao;
            TipoDispositivo = Enum_SAT_TipoSAT.MFE_CE;
            _Configuracoes = Configuracoes;
            // Must run after _Configuracoes is assigned, because it reads both folder paths from
            // it; any registry exception leaves the constructor, so no instance is produced.
            GravarCurrentUserConfig();
        }

        private void GravarCurrentUserConfig()
        {
            try
            {
                RegistryKey k = Registry.CurrentUser;
                // Opened writable because existing values may be overwritten; OpenSubKey returns
                // null when the key is absent, which selects the create branch.
                RegistryKey n = k.OpenSubKey("Software\\SEFAZ\\Integrador\\Config", true);
                if (n == null)
                {
                    // A newly created key gets both values written. A null folder path makes
                    // SetValue throw ArgumentNullException.
                    n = k.CreateSubKey("Software\\SEFAZ\\Integrador\\Config");
                    n.SetValue("inputFolderPath", _Configuracoes.MFeInputXML);
                    n.SetValue("outputFolderPath", _Configuracoes.MFeOutputXML);
                }
                else
                {
                    // Equals(object, object) compares the stored value with the path by content,
                    // so a string with the same text is not rewritten; a missing value reads as
                    // null and differs from any non-null path.
                    if (!Equals(n.GetValue("inputFolderPath"), _Configuracoes.MFeInputXML))
                    {
                        n.SetValue("inputFolderPath", _Configuracoes.MFeInputXML);
                    }
                    if (!Equals(n.GetValue("outputFolderPath"), _Configuracoes.MFeOutputXML))
                    {
                        n.SetValue("outputFolderPath", _Configuracoes.MFeOutputXML);
                    }
                }
            }
            catch (Exception)
            {
                throw;
            }
        }

        internal override string AssociarAssinatura(string CNPJs, string AssinaturaCNPJs)
        {
            return SATUtils.GetStringFromPointer(MFE_DLL_Elgin32.AssociarAssinatura(4, CodigoAtivacao, CNPJs, AssinaturaCNPJs), true);
        }

        internal override string AtivarSAT(int SubComando, string CNPJ, int cUF)
        {
            return SATUtils.GetStringFromPointer(MFE_DLL_Elgin32.AtivarMFe(3, SubComando, CodigoAtivacao, CNPJ, cUF), true);
        }

        internal override string AtualizarSoftwareSAT()
        {
            return SATUtils.GetStringFromPointer(MFE_DLL_Elgin32.AtualizarSoftwareMFe(13, CodigoAtivacao), true);
        }

        internal override string BloquearSAT()
        {
            return SATUtils.GetStringFromPointer(MFE_DLL_Elgin32.BloquearMFe(10, CodigoAtivacao), true);
        }

        /// <summary>
        /// The first argument is a random number from SATUtils.GerarNumeroAleatorio; the overload
        /// below passes the caller's NumeroSessao in that position instead. Like the other sale
        /// calls, this converts the result with false.
        /// </summary>
        internal override string CancelarUltimaVenda(string ChaveDeAcesso, string DadosCancelamento)
        {
            return SATUtils.GetStringFromPointer(MFE_DLL_Elgin32.CancelarUltimaVenda(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, ChaveDeAcesso, DadosCancelamento), false);
        }

        internal override string CancelarUltimaVenda(int NumeroSessao, string ChaveDeAcesso, string DadosCancelamento)
        {
            return SATUtils.GetStringFromPointer(MFE_DLL_Elgin32.CancelarUltimaVenda(NumeroSessao, CodigoAtivacao, ChaveDeAcesso, DadosCancelamento), false);
        }

        internal override string ConfigurarInterfaceDeRede(string DadosConfiguracao)
        {
            throw new Exception("Não Implementado");
        }

        internal override string ConsultarNumeroSessao(int NumeroSessaoConsulta)
        {
            return SATUtils.GetStringFromPointer(MFE_DLL_Elgin32.ConsultarNumeroSessao(2, CodigoAtivacao, NumeroSessaoConsulta), true);
        }

        internal override string ConsultarSAT()
        {
            // The folder is emptied before the query and the 100 ms pause follows the moves; an
            // exception thrown while moving stops ConsultarMFe from being called.
            TransferirXMLPastaBackup();
            Thread.Sleep(100);
            return SATUtils.GetStringFromPointer(MFE_DLL_Elgin32.ConsultarMFe(0), true);
        }

        internal override string ConsultarStatusOperacional()
        {
            return SATUtils.GetStringFromPointer(MFE_DLL_Elgin32.ConsultarStatusOperacional(1, CodigoAtivacao), false);
        }

        internal override string DesbloquearSAT()
        {
            return SATUtils.GetStringFromPointer(MFE_DLL_Elgin32.DesbloquearMFe(11, CodigoAtivacao), true);
        }

        internal override string EnviarDadosVenda(string DadosVenda)
        {
            // The fourth argument is always null here. The overload below differs only in passing
            // the caller's NumeroSessao instead of a random number.
            return SATUtils.GetStringFromPointer(MFE_DLL_Elgin32.EnviarDadosVenda(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, DadosVenda, null), false);
        }

        internal override string EnviarDadosVenda(int NumeroSessao, string DadosVenda)
        {
            return SATUtils.GetStringFromPointer(MFE_DLL_Elgin32.EnviarDadosVenda(NumeroSessao, CodigoAtivacao, DadosVenda, null), false);
        }

        internal override string ExtrairLogs()
        {
            return SATUtils.GetStringFromPointer(MFE_DLL_Elgin32.ExtrairLogs(12, CodigoAtivacao), false);
        }

        internal override string TesteFimAFim(string DadosVenda)
        {
            return SATUtils.GetStringFromPointer(MFE_DLL_Elgin32.TesteFimAFim(14, CodigoAtivacao, DadosVenda), true);
        }

        internal override string TrocarCodigoDeAtivacao(int opcao, string NovoCodigo, string ConfirmarNovoCodigo)
        {
            throw new Exception("Não Implementado");
        }

        private void TransferirXMLPastaBackup()
        {
            // Files move from the top level of MFeOutputXML into MFeOutputXML\Backup.
            string NomePasta = "Backup";
            string PastaOrigem = _Configuracoes.MFeOutputXML;
            try
            {
                // Errors while checking for or creating Backup are caught and ignored, so the loop
                // below runs either way.
                if (!Directory.Exists(Path.Combine(PastaOrigem, NomePasta)))
                {
                    Directory.CreateDirectory(Path.Combine(_Configuracoes.MFeOutputXML, NomePasta));
                }
            }
            catch (Exception)
            {
            }

            DirectoryInfo dirInfo = new DirectoryInfo(PastaOrigem);

            // Only .xml files directly in the folder match, so files already moved into Backup are
            // not picked up again.
            foreach (FileInfo file in dirInfo.GetFiles("*.xml", SearchOption.TopDirectoryOnly))
            {
                // Polls every 100 ms until the file can be opened exclusively. Example: if another
                // process deletes the file, IsFileLocked returns true because
                // FileNotFoundException is an IOException; Refresh then sets Exists to false, the
                // loop breaks and the file is skipped.
                while (IsFileLocked(file))
                {
                    file.Refresh();
                    if (!file.Exists) break;
                    Thread.Sleep(100);
                }
                // MoveTo throws IOException when Backup already holds a file with the same name,
                // and that exception propagates out of ConsultarSAT.
                if (file.Exists)
                    file.MoveTo(Path.Combine(PastaOrigem, NomePasta, file.Name));
            }
        }

        private bool IsFileLocked(FileInfo file)
        {
            FileStream stream = null;

            try
            {
                // Opening for read with FileShare.None succeeds only when no other handle is open
                // on the file; any IOException, including a missing file, counts as locked.
                stream = file.Open(FileMode.Open, FileAccess.Read, FileShare.None);
            }
            catch (IOException)
            {
                //the file is unavailable because it is:
                //still being written to
                //or being processed by another thread
                //or does not exist (has already been processed)
                return true;
            }
            finally
            {
                // Closes the probe handle straight away so the file can be moved right after a
                // false result.
                if (stream != null)
                    stream.Close();
            }

            //file is not locked
            return false;
        }
    }
}
