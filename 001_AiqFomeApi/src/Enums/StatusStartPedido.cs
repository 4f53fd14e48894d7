namespace AiqFome.Api.Enums
{
    /// <summary>
    /// Enumerador com os possiveis valores para o status do pedido.
    /// </summary>
    public enum StatusStartPedido
    {
        /// <summary>
        /// Seta o status como recusado
        /// </summary>
        REFUSE = 0,

        /// <summary>
        /// Seta o status como atualizado
        /// </summary>
        UPDATE = 1
    }
}
