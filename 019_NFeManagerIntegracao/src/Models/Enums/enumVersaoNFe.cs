/*
 * NF-e layout versions stored as integers: 310 for 3.10, 400 for 4.00.
 */
using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Integracao.Models.Enums
{
    public enum enumVersaoNFe
    {
        v3_10 = 310,
        v4_00 = 400
    }
}
