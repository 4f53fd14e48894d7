/*
 * Modes 0 to 6. The numbering differs from enumImpostosICMSModalidadeBC: the margin percentage is
 * 4 here but 0 there, and the operation value is 6 here but 3 there.
 */
using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Integracao.Models.Enums
{
    public enum enumImpostosICMSModalidadeBC_ST
    {
        [DescricaoEnumNF("Preço tabelado ou máximo sugerido")]
        Item0 = 0,
        [DescricaoEnumNF("Lista Negativa (valor)")]
        Item1 = 1,
        [DescricaoEnumNF("Lista Positiva (valor)")]
        Item2 = 2,
        [DescricaoEnumNF("Lista Neutra (valor)")]
        Item3 = 3,
        [DescricaoEnumNF("Margem Valor Agregado (%)")]
        Item4 = 4,
        [DescricaoEnumNF("Pauta (valor)")]
        Item5 = 5,
        [DescricaoEnumNF("Valor da operação")]
        Item6 = 6
    }
}
