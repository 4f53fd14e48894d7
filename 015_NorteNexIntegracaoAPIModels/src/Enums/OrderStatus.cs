namespace NorteNex.Integracao.API.Models.Enums
{
    /// <summary>
    /// Status do pędido. O nome vai no caminho de SetOrderStatus (orders/{id}/status/{status}).
    /// </summary>
    public enum OrderStatus
    {
        PLACED,
        INTEGRATED,
        CONFIRMED,
        READY,
        DISPATCHED,
        CANCELED
    }
}
