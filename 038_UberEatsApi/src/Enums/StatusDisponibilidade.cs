/*
 * Availability states; SetStoreStatus sends the name, SetProductStatus tests ONLINE.
 */
namespace UberEats.Api.Enums
{
    public enum StatusDisponibilidade
    {
        ONLINE, PAUSED
    }
}
