/*
 * One queued upload: the file path, when it was added, the last error reason, and its LiteDB id.
 */
using System;

namespace XmlAzureBackup.DataBase
{
    class ModelDataBase
    {
        public int Id { get; set; }
        public string LocalArquivo { get; set; }
        public DateTime DataHoraAdicao { get; set; }
        public string MotivoErro { get; set; }
    }
}
