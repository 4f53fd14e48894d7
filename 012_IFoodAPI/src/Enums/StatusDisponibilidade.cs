/*
 * Two availability states, with AVAILABLE as 0 and UNAVAILABLE as 1.
 */
namespace IFood.API.Enums
{
    public enum StatusDisponibilidade
    {
        AVAILABLE,

        UNAVAILABLE
    }
}
