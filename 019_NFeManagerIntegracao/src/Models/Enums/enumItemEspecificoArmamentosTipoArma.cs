/*
 * Weapon type; implicit values give 0 for permitted use and 1 for restricted use.
 */
using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Integracao.Models.Enums
{
    public enum enumItemEspecificoArmamentosTipoArma
    {
        [DescricaoEnumNF("Uso Permitido")]
        TipoArma0,
        [DescricaoEnumNF("Uso Restrito")]
        TipoArma1
    }
}
