namespace NFeManager.Integracao.Models
{
    using Attributes;
    using Enums;

    /// <summary>
    /// PIS group. The rate is either a percentage of the base or an amount in reais per unit sold.
    /// With the percentage, for example, a base of 100.00 at 1.65 gives 1.65. Per unit, 10 units at
    /// 0.50 gives 5.00. Every member is a non-nullable decimal, so the group not used reads as
    /// zero.
    /// </summary>
    public class ImpostosPIS
    {
        /// <summary>
        /// Q06 Código de Situação Tributária do PIS
        /// </summary>
        [CamposDoLayout("Q", "CST", "3.10")]
        public enumImpostosPISCOFINS CST { get; set; }

        /// <summary>
        /// Q07 Valor da Base de Cálculo do PIS
        /// </summary>
        [CamposDoLayout("Q", "vBC", "3.10")]
        public decimal BasePIS { get; set; }

        /// <summary>
        /// Q08 Alíquota do PIS (em percentual)
        /// </summary>
        [CamposDoLayout("Q", "pPIS", "3.10")]
        public decimal AliquotaPIS { get; set; }

        /// <summary>
        /// Q09 Valor do PIS
        /// </summary>
        [CamposDoLayout("Q", "vPIS", "3.10")]
        public decimal ValorPIS { get; set; }

        /// <summary>
        /// Q10 Quantidade Vendida
        /// </summary>
        [CamposDoLayout("Q", "qBCProd", "3.10")]
        public decimal QuantidadePIS { get; set; }

        /// <summary>
        /// Q11 Alíquota do PIS (em reais)
        /// </summary>
        [CamposDoLayout("Q", "vAliqProd", "3.10")]
        public decimal AliquotaPISReais { get; set; }
    }
}
