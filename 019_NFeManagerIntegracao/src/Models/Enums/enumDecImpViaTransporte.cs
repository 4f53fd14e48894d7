/*
 * Transport modes numbered 1 through 13 in the same order as the member names, each labelled by
 * DescricaoEnumNF. None of them sets Versao. The value 0 matches no member, so an unassigned field
 * cannot be mistaken for a real mode.
 */
using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Integracao.Models.Enums
{
    public enum enumDecImpViaTransporte
    {
        [DescricaoEnumNF("Marítima")]
        ViaTransporte1 = 1,
        [DescricaoEnumNF("Fluvial")]
        ViaTransporte2 = 2,
        [DescricaoEnumNF("Lacustre")]
        ViaTransporte3 = 3,
        [DescricaoEnumNF("Aérea")]
        ViaTransporte4 = 4,
        [DescricaoEnumNF("Postal")]
        ViaTransporte5 = 5,
        [DescricaoEnumNF("Ferroviária")]
        ViaTransporte6 = 6,
        [DescricaoEnumNF("Rodoviária")]
        ViaTransporte7 = 7,
        [DescricaoEnumNF("Conduto / Rede Transmissão")]
        ViaTransporte8 = 8,
        [DescricaoEnumNF("Meios Próprios")]
        ViaTransporte9 = 9,
        [DescricaoEnumNF("Entrada / Saída ficta")]
        ViaTransporte10 = 10,
        [DescricaoEnumNF("Courier")]
        ViaTransporte11 = 11,
        [DescricaoEnumNF("Handcarry")]
        ViaTransporte12 = 12,
        [DescricaoEnumNF("Por reboque")]
        ViaTransporte13 = 13,
    }
}
