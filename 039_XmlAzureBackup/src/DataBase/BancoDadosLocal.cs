/*
 * Keeps a LiteDB queue of local file paths waiting for upload, with one document per path in the
 * DadosAEnviar collection. The constructor opens the database file, and the other methods insert,
 * annotate, delete or list records through that one collection handle. Each write method catches
 * every exception and returns false, so callers see a failure only through the return value.
 */
using LiteDB;
using System;
using System.Collections.Generic;
using System.Linq;

namespace XmlAzureBackup.DataBase
{
    class BancoDadosLocal
    {

        ILiteCollection<ModelDataBase> dadosAEnviar { get; set; }
        /// <summary>
        /// An empty or omitted path leaves the file name bare, so XMLBackupTemp.db opens relative
        /// to the process's current directory; a path such as C:\dados becomes
        /// C:\dados\XMLBackupTemp.db.
        /// </summary>
        public BancoDadosLocal(string caminhoParaSalvarBancoDeDadosXMLBackupTemp = "")
        {
            if (!string.IsNullOrEmpty(caminhoParaSalvarBancoDeDadosXMLBackupTemp))
            {
                caminhoParaSalvarBancoDeDadosXMLBackupTemp = caminhoParaSalvarBancoDeDadosXMLBackupTemp + @"\";
            }

            // Open database (or create if doesn't exist)
            // Shared (LiteDB 4's default) lets the many instances open the one file at once.
            var db = new LiteDatabase(new ConnectionString { Filename = caminhoParaSalvarBancoDeDadosXMLBackupTemp + "XMLBackupTemp.db", Connection = ConnectionType.Shared });
            dadosAEnviar = db.GetCollection<ModelDataBase>("DadosAEnviar");

        }



        public bool GravarRegistro(string LocalArquivo)
        {
            try
            {
                ModelDataBase registro = new ModelDataBase
                {
                    LocalArquivo = LocalArquivo,
                    DataHoraAdicao = DateTime.Now
                };
                // LiteDB fills the int Id on insert, and inserting the same path twice creates two
                // records.
                dadosAEnviar.Insert(registro);

                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }
        public bool InformarErro(string LocalArquivo, string Erro)
        {
            try
            {
                // FindOne returns only the first match, so when a path is recorded twice only one
                // of its records gets the error reason.
                ModelDataBase registro = dadosAEnviar.FindOne(w => w.LocalArquivo == LocalArquivo);

                if (registro != null)
                {
                    registro.MotivoErro = Erro;
                    return dadosAEnviar.Update(registro);
                }

                return false;
            }
            catch (Exception)
            {
                return false;
            }
        }

        public bool ApagarRegistro(string LocalArquivo)
        {
            try
            {
                ModelDataBase registro = dadosAEnviar.FindOne(x => x.LocalArquivo == LocalArquivo);

                if (registro != null)
                {
                    dadosAEnviar.Delete(registro.Id);

                    return true;
                }

                return false;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// There is no try/catch here, so database errors reach the caller.
        /// </summary>
        public List<ModelDataBase> LerRegistros()
        {
            return dadosAEnviar.FindAll().ToList();

        }

    }
}
