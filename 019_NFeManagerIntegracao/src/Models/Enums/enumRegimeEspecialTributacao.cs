/*
 * Special taxation regimes numbered 1 to 6, each with a DescricaoEnumNF text. With no zero member,
 * an uninitialized value is 0 and matches none of them.
 */
using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Integracao.Models.Enums
{
    /// <summary>
    /// Regime especial de Tributaç&atilde;o utilizado pelo emitente do documento fiscal
    /// </summary>
    public enum enumRegimeEspecialTributacao
    {
        [DescricaoEnumNF("Microempresa Municipal")]
        Item1 = 1,
        [DescricaoEnumNF("Estimativa")]
        Item2 = 2,
        [DescricaoEnumNF("Sociedade de Profissionais")]
        Item3 = 3,
        [DescricaoEnumNF("Cooperativa")]
        Item4 = 4,
        /// <summary>
        /// Item5 and Item6 cover the MEI and ME/EPP small-business regimes.
        /// </summary>
        [DescricaoEnumNF("Microempresário Individual (MEI)")]
        Item5 = 5,
        [DescricaoEnumNF("Microempresário e Empresa de Pequeno Porte (ME/EPP)")]
        Item6 = 6
    }
}
