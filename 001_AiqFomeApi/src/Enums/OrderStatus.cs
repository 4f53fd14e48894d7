namespace AiqFome.Api.Enums
{
    /// <summary>
    /// Status do pedido na AiqFome
    /// </summary>
    public enum OrderStatus
    {
        /// <summary>
        /// O status Unread indica que o pedido ainda não foi lido/consumido ou não foi aceito
        /// </summary>
        UNREAD = 0,

        /// <summary>
        /// O status Ready indica que o pedido está pronto
        /// </summary>
        READY = 1,
        
        /// <summary>
        /// O status Read indica que o pedido foi lido/consumido
        /// </summary>
        READ = 2,

        /// <summary>
        /// O status Canceled indica que o pedido foi cancelado.
        /// </summary>
        CANCELED = 3
    }
}
