/*
 * Card brands with values 1 to 9, plus 99 for Outros, each labelled by DescricaoEnumNF. Only Item5
 * to Item9 also set Versao = "4.00", and 10 to 98 have no member.
 */
using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Integracao.Models.Enums
{
    public enum enumCartaoBandeira
    {
        [DescricaoEnumNF("Visa")]
        Item1 = 1,
        [DescricaoEnumNF("MasterCard")]
        Item2 = 2,
        [DescricaoEnumNF("American Express")]
        Item3 = 3,
        [DescricaoEnumNF("Sorocred")]
        Item4 = 4,
        [DescricaoEnumNF("Diners Club", Versao = "4.00")]
        Item5 = 5,
        [DescricaoEnumNF("Elo", Versao = "4.00")]
        Item6 = 6,
        [DescricaoEnumNF("Hipercard", Versao = "4.00")]
        Item7 = 7,
        [DescricaoEnumNF("Aura", Versao = "4.00")]
        Item8 = 8,
        [DescricaoEnumNF("Cabal", Versao = "4.00")]
        Item9 = 9,
        [DescricaoEnumNF("Outros")]
        Item99 = 99
    }
}
