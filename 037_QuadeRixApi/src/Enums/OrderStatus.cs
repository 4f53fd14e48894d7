namespace QuadeRix.Api.Enums
{
    /// <summary>
    /// Status do pedido
    /// </summary>
    public enum OrderStatus
    {
        /// <summary>
        /// Value 0, for pending orders, used in GetNewOrders.
        /// </summary>
        PENDENTE,
        /// <summary>
        /// Value 1, for confirmed orders.
        /// </summary>
        CONFIRMADO,
        /// <summary>
        /// Value 2, for cancelled orders.
        /// </summary>
        CANCELADO
    }
}
