/*
 * Keeps a list of Transacao objects in the file listaoperacoes.tef next to the executing assembly,
 * serialized with BinaryFormatter and keyed by Identificacao. Every public method reads the whole
 * file, and the writing methods replace it with the full updated list. SalvarOperacao adds a
 * transaction or replaces the one with the same key, ExcluirOperacao removes one,
 * LimparListaOperacoes deletes the file, and the remaining methods read it. A missing or
 * zero-length file counts as an empty list.
 */
using Mireria.Api.TEF.Modelo;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.Serialization.Formatters.Binary;
using Mireria.Api.TEF.Interface;

namespace Mireria.Api.TEF.Util
{
    class BackupWrapper
    {
        /// <summary>
        /// The record stored per transaction. Operacao is typed object, so the Transacao and
        /// everything it references must be serializable by BinaryFormatter, or Serialize throws.
        /// </summary>
        [Serializable]
        private struct OperacaoBackup
        {
            public string Identificacao;
            public object Operacao;
        }

        private const string AQUIVO_OPERACOES = "listaoperacoes.tef";

        public static void SalvarOperacao(Transacao mOperacao)
        {
            // Loads the current list first, because the file is always rewritten as a whole.
            List<OperacaoBackup> OperacoesBackup = GetListaOperacoesArquivo();

            List<OperacaoBackup> Filtro = OperacoesBackup.Where(f => f.Identificacao == mOperacao.Identificacao).ToList();

            // On a key match, the stored entry is replaced by a copy that carries the new
            // Transacao. The copy goes to the end of the list.
            if (Filtro.Count > 0)
            {
                OperacaoBackup operacao = new OperacaoBackup();
                operacao = Filtro.FirstOrDefault();
                operacao.Operacao = mOperacao;
                // OperacaoBackup is a struct, so FirstOrDefault returns a copy. Remove finds the
                // untouched original by value equality of its fields.
                OperacoesBackup.Remove(Filtro.FirstOrDefault());
                OperacoesBackup.Add(operacao);
            }
            else
            {
                OperacaoBackup Operacao = new OperacaoBackup();
                Operacao.Identificacao = mOperacao.Identificacao;
                Operacao.Operacao = mOperacao;
                OperacoesBackup.Add(Operacao);
            }

            // FileMode.Create truncates any existing file, so the file ends up holding exactly the
            // list serialized here.
            FileStream fs = new FileStream(Path.Combine(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location), AQUIVO_OPERACOES), FileMode.Create);
            BinaryFormatter fm = new BinaryFormatter();
            fm.Serialize(fs, OperacoesBackup);
            fs.Close();
        }

        public static bool ExistemTransasoesPentendes()
        {
            if (GetListaOperacoesArquivo().Count > 0)
                return true;
            else
                return false;
        }

        private static List<OperacaoBackup> GetListaOperacoesArquivo()
        {
            List<OperacaoBackup> pOperacoes = new List<OperacaoBackup>();

            string sTextoAbrir = Path.Combine(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location), AQUIVO_OPERACOES);

            if (File.Exists(sTextoAbrir))
            {
                FileStream fs = new FileStream(sTextoAbrir, FileMode.Open);
                BinaryFormatter fm = new BinaryFormatter();

                // A zero-length file is left as an empty list, because deserializing an empty
                // stream would throw.
                if (fs.Length > 0)
                {
                    pOperacoes = (List<OperacaoBackup>)fm.Deserialize(fs);
                }

                fs.Close();
            }

            return pOperacoes;
        }

        public static List<object> GetOperacoes()
        {
            List<Object> Operacoes = new List<Object>();

            foreach (OperacaoBackup Operacao in GetListaOperacoesArquivo())
            {
                Operacoes.Add(Operacao.Operacao);
            }

            return Operacoes;
        }

        public static void LimparListaOperacoes()
        {

            string sTextoAbrir = Path.Combine(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location), AQUIVO_OPERACOES);

            // File.Delete does not throw when the file is already gone, so clearing an empty
            // backup is harmless.
            File.Delete(sTextoAbrir);
        }

        public static void ExcluirOperacao(Transacao mOperacao)
        {
            List<OperacaoBackup> vOperacoes = new List<OperacaoBackup>();

            string sTextoAbrir = Path.Combine(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location), AQUIVO_OPERACOES);

            if (File.Exists(sTextoAbrir))
            {
                FileStream fs = new FileStream(sTextoAbrir, FileMode.Open);
                BinaryFormatter fm = new BinaryFormatter();

                if (fs.Length > 0)
                {
                    vOperacoes = (List<OperacaoBackup>)fm.Deserialize(fs);

                    OperacaoBackup Operacao = new OperacaoBackup();
                    List<OperacaoBackup> Filtro = vOperacoes.Where(f => f.Identificacao == mOperacao.Identificacao).ToList();
                    if (Filtro.Count > 0)
                    {
                        Operacao = Filtro.FirstOrDefault();
                    }

                    // When no entry matches, Operacao keeps its default value with a null
                    // Operacao, so the file is left unchanged.
                    if (Operacao.Operacao != null)
                    {
                        vOperacoes.Remove(Operacao);
                        // The read stream has to be closed before the file is reopened with
                        // FileMode.Create, because the first stream still holds the file open.
                        fs.Close();

                        FileStream fs2 = new FileStream(sTextoAbrir, FileMode.Create);
                        BinaryFormatter fm2 = new BinaryFormatter();
                        fm2.Serialize(fs2, vOperacoes);
                        fs2.Close();
                        return;
                    }
                }

                fs.Close();
            }
        }
    }
}
