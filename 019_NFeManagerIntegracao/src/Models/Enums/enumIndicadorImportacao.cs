/*
 * Two members with no descriptions; implicit values make Item0 0 and Item1 1.
 */
using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Integracao.Models.Enums
{
    public enum enumIndicadorImportacao
    {
        Item0,
        Item1,
    }
}
