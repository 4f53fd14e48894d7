/*
 * Reports an upload's outcome: a success flag and, on failure, the caught exception.
 */
using System;

namespace XmlAzureBackup
{
    public class RetornoEnvioArquivoModel
    {
        public bool Sucesso { get; set; }
        public Exception Erro { get; set; }
    }
}
