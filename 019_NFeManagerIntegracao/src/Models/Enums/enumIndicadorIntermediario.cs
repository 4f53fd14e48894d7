/*
 * Flags whether the sale goes through an intermediary: 0 for an own site or platform, 1 for a
 * third-party marketplace.
 */
using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Integracao.Models.Enums
{
    public enum enumIndicadorIntermediario
    {
        [DescricaoEnumNF("Operação sem intermediador (em site ou plataforma própria)")]
        Intermediario0 = 0,
        [DescricaoEnumNF("Operação em site ou plataforma de terceiros (intermediadores/marketplace)")]
        Intermediario1 = 1
    }
}
