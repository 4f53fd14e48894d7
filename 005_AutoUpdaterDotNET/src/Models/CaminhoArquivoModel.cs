namespace AutoUpdaterDotNET.Models
{
    /// <summary>
    /// One entry of the update JSON; CaminhoArquivo is relative to the application folder.
    /// </summary>
    public class CaminhoArquivoModel
    {
        /// <summary>
        /// Nome do Aplicativo
        /// </summary>
        public string NomeAplicativo { get; set;}
        /// <summary>
        /// Nome do arquivo do Aplicativo
        /// </summary>
        public string NomeArquivo { get; set;}
        /// <summary>
        /// Caminho que fica na pasta do Executavel para localizar o Arquivo do Aplicativo
        /// </summary>
        public string CaminhoArquivo { get;set;}
    }
}
