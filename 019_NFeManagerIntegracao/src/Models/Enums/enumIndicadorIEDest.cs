/*
 * Indicator for the recipient's state registration, with values 1, 2 and 9. No member is zero, so
 * a default enumIndicadorIEDest matches none of them.
 */
using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Integracao.Models.Enums
{
    public enum enumIndicadorIEDest
    {
        [DescricaoEnumNF("Contribuinte ICMS (informar a IE do destinatário)")]
        Indicador1 = 1,
        [DescricaoEnumNF("Contribuinte isento de Inscrição no cadastro de Contribuintes do ICMS")]
        Indicador2 = 2,
        [DescricaoEnumNF("Não Contribuinte, que pode ou não possuir Inscrição Estadual no Cadastro de Contribuintes do ICMS")]
        Indicador9 = 9
    }
}
