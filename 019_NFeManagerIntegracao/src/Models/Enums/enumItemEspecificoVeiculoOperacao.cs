/*
 * Vehicle sale operation with explicit values 0 to 3. 0 is the catch-all Outros, and the rest
 * cover dealership, direct-to-consumer and fleet sales.
 */
using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Integracao.Models.Enums
{
    public enum enumItemEspecificoVeiculoOperacao
    {
        [DescricaoEnumNF("Outros")]
        Operacao0 = 0,
        [DescricaoEnumNF("Venda concessionária")]
        Operacao1 = 1,
        [DescricaoEnumNF("Faturamento Direto para consumidor final")]
        Operacao2 = 2,
        [DescricaoEnumNF("Venda direta para grandes consumidores (frotista, governo, ...)")]
        Operacao3 = 3
    }
}
