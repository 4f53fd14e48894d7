/*
 * No explicit values are set, so Item0 is 0 (normal) and Item1 is 1 (final consumer).
 */
using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Integracao.Models.Enums
{
    public enum enumIndicaConsumidorFinal
    {
        [DescricaoEnumNF("Normal")]
        Item0,
        [DescricaoEnumNF("Consumidor Final")]
        Item1
    }
}
