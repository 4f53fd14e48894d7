/*
 * Picks SetOrderStatus's endpoint: REFUSE refuses the order, UPDATE advances it.
 */
namespace PedeAi.Api.Enums
{
    public enum StatusStartPedido
    {
        REFUSE,
        UPDATE
    }
}
