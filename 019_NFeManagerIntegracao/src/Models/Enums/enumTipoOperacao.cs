namespace NFeManager.Integracao.Models.Enums
{
    /// <summary>
    /// Tabela F01 - Tipo de Opera&ccedil;&atilde;o
    /// </summary>
    public enum enumTipoOperacao
    {
        /// <summary>
        /// Entrada is 0, so an uninitialized field reads as Entrada.
        /// </summary>
        Entrada = 0,
        Saida = 1
    }
}
