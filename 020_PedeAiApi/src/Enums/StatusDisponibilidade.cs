/*
 * Lowercased member names form SetProductStatus's availability path segment.
 */
namespace PedeAi.Api.Enums
{
    public enum StatusDisponibilidade
    {
        AVAILABLE,
        UNAVAILABLE
    }
}
