/*
 * Distinguishes the two printer kinds, DLL and Spooler.
 */
namespace Mireria.PrintManager.Enums
{
    public enum TipoImpressora
    {
        DLL,
        Spooler
    }
}
