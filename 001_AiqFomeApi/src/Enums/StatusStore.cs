namespace AiqFome.Api.Enums
{
    /// <summary>
    /// Valores para alteração do status na loja atraves da API.
    /// </summary>
    public enum StatusStore
    {
        /// <summary>
        /// The numeric values are not sent. Only the URL segment from GetMethodByStatusStoreEnum
        /// reaches the API.
        /// </summary>
        OPEN = 0,
        CLOSE = 1,
        STAND_BY = 2
    }
}
