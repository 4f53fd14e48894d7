/*
 * Two bare values, 1 and 9, with no descriptions attached.
 */
using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Integracao.Models.Enums
{
    public enum enumMotivoReducaoAdRem
    {
        Item1 = 1,
        Item9 = 9,
    }
}
