/*
 * Enumerates printer makers, with zero meaning that no maker was given.
 */
namespace Mireria.PrintManager.Enums
{
    public enum Fabricante
    {
        NAO_INFORMADO = 0,
        DARUMA = 1,
        BEMATECH = 2,
        EPSON = 3,
        GENERICA = 4,
        ELGIN = 5,
        SWEDA = 6,
        ELGIN_HPRTP = 7
    }
}
