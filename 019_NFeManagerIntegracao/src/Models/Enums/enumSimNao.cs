/*
 * Yes is 1 and no is 2, so 0 means neither.
 */
using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Integracao.Models.Enums
{
    public enum enumSimNao
    {
        SIM = 1,
        NAO = 2
    }
}
