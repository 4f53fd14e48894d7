/*
 * URL version values, where v100 is 100 and v200 is 200.
 */
using NFeManager.Integracao.Models.Attributes;


namespace NFeManager.Integracao.Models.Enums
{
    public enum enumURLSefazVersao
    {
        v100 = 100,
        v200 = 200
    }
}
