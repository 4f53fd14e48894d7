namespace NFeManager.Integracao.Models
{
    using Attributes;
    using Enums;

    /// <summary>
    /// COFINS group, built the same way as PIS. It is taxed either by percentage on BaseCOFINS or
    /// in reais per unit on QuantidadeCOFINS. For example, 100.00 at 7.60% gives 7.60, and 10 units
    /// at 0.30 gives 3.00. All members default to zero, so the form not used is left at zero.
    /// </summary>
    public class ImpostosCOFINS
    {
        /// <summary>
        /// S06 Código de Situação Tributária da COFINS.
        /// </summary>
        [CamposDoLayout("S", "CST", "3.10")]
        public enumImpostosPISCOFINS CST { get; set; }

        /// <summary>
        /// S07 Valor da Base de Cálculo da COFINS.
        /// </summary>
        [CamposDoLayout("S", "vBC", "3.10")]
        public decimal BaseCOFINS { get; set; }

        /// <summary>
        /// S08 Alíquota do COFINS (em percentual).
        /// </summary>
        [CamposDoLayout("S", "pCOFINS", "3.10")]
        public decimal AliquotaCOFINS { get; set; }

        /// <summary>
        /// S09 Valor do COFINS.
        /// </summary>
        [CamposDoLayout("S", "vCOFINS", "3.10")]
        public decimal ValorCOFINS { get; set; }

        /// <summary>
        /// S10 Quantidade Vendida.
        /// </summary>
        [CamposDoLayout("S", "qBCProd", "3.10")]
        public decimal QuantidadeCOFINS { get; set; }

        /// <summary>
        /// S11 Alíquota do COFINS (em reais).
        /// </summary>
        [CamposDoLayout("S", "vAliqProd", "3.10")]
        public decimal AliquotaCOFINSReais { get; set; }
    }
}
