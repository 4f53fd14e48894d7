using NFeManager.Integracao.Models.Attributes;
using NFeManager.Integracao.Models.Enums;

namespace NFeManager.Integracao.Models
{
    /// <summary>
    /// Taxes on returned goods, mapped to group UA of layout 3.10. Both values default to zero when
    /// unset.
    /// </summary>
    public class ImpostosDevolucao
    {
        /// <summary>
        /// decimal(1.cv(T015))
        /// Percentual da mercadoria devolvida em relação ao item
        /// </summary>
        [CamposDoLayout("UA", "pDevol", "3.10")]
        public decimal PercentualMercadoriaDevolvida { get; set; }
        /// <summary>
        /// decimal(1.cv(T015))
        /// Valor do IPI devolvido
        /// </summary>
        [CamposDoLayout("UA", "vIPIDevol", "3.10")]
        public decimal ValorIPIDevolvido { get; set; }
    }
}
