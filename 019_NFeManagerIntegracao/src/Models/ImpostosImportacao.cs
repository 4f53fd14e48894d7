namespace NFeManager.Integracao.Models
{
    using Attributes;

    /// <summary>
    /// Import duty group of an item. The values are non-nullable decimals and default to zero.
    /// Customs expenses and IOF are reported beside the duty base and are not derived from it here.
    /// </summary>
    public class ImpostosImportacao
    {
        /// <summary>
        /// P02 Valor  BC do Imposto de Importação
        /// </summary>
        [CamposDoLayout("P", "vBC", "3.10")]
        public decimal BaseII { get; set; }

        /// <summary>
        /// P03 Valor  despesas aduaneiras
        /// </summary>
        [CamposDoLayout("P", "vDespAdu", "3.10")]
        public decimal DespesasAduaneiras { get; set; }

        /// <summary>
        /// P04 Valor Imposto de Importação
        /// </summary>
        [CamposDoLayout("P", "vII", "3.10")]
        public decimal ValorII { get; set; }

        /// <summary>
        /// P05 Valor Imposto sobre Operações Financeiras
        /// </summary>
        [CamposDoLayout("P", "vIOF", "3.10")]
        public decimal ValorIOF { get; set; }
    }
}
