namespace NFeManager.Integracao.Models
{
    using Attributes;

    /// <summary>
    /// ICMS interstate sharing (DIFAL) for sales to a final consumer in another state. All values
    /// are non-nullable decimals, so any member left unset reads as zero.
    /// </summary>
    public class ImpostosDIFAL
    {
        /// <summary>
        /// NA03 vBCUFDest Valor da BC do ICMS na UF de destino
        /// </summary>
        [CamposDoLayout("NA", "vBCUFDest", "3.10")]
        public decimal BaseICMS_UFDestino { get; set; }

        /// <summary>
        /// Backing value for BaseFCP_UFDestino. Zero here means "not given", and the getter then
        /// falls back to the ICMS base.
        /// </summary>
        private decimal _BaseFCP_UFDestino { get; set; }

        /// <summary>
        /// NA04 vBCFCPUFDest Valor da BC FCP na UF de destino.
        /// </summary>
        [CamposDoLayout("NA", "vBCFCPUFDest", "3.10")]
        public decimal BaseFCP_UFDestino
        {
            // An unset or zero FCP base reuses the ICMS base of the destination state. For
            // example, with BaseICMS_UFDestino = 1000.00 and nothing assigned, this returns
            // 1000.00. Because of this fallback an explicit FCP base of exactly zero can never be
            // reported.
            get { return _BaseFCP_UFDestino == decimal.Zero ? BaseICMS_UFDestino : _BaseFCP_UFDestino; }
            // The value is stored as given. The fallback is applied only on read, so later changes
            // to BaseICMS_UFDestino still take effect.
            set { _BaseFCP_UFDestino = value; }
        }

        /// <summary>
        /// NA05 pFCPUFDest Percentual do ICMS relativo ao Fundo de Combate à Pobreza (FCP) na UF de destino.
        /// </summary>
        [CamposDoLayout("NA", "pFCPUFDest", "3.10")]
        public decimal PercFCP_UFDestino { get; set; }

        /// <summary>
        /// NA07 pICMSUFDest Alíquota interna da UF de destino
        /// </summary>
        [CamposDoLayout("NA", "pICMSUFDest", "3.10")]
        public decimal AliquotaInterna_UFDestino { get; set; }

        /// <summary>
        /// NA009 pICMSInter Alíquota interestadual das UF envolvidas: Venda Consumidor final. Venda para SUL/SUDESTE exceto (ES)
        /// </summary>
        [CamposDoLayout("NA", "pICMSInter", "3.10")]
        public decimal AliquotaInterestadual { get; set; }

        /// <summary>
        /// NA11 pICMSInterPart Percentual provisório
        /// </summary>
        [CamposDoLayout("NA", "pICMSInterPart", "3.10")]
        public decimal PercentualPartilha { get; set; }

        /// <summary>
        /// NA13 vFCPUFDest Valor do ICMS relativo ao Fundo de Combate à Pobreza (FCP) da UF de destino
        /// </summary>
        [CamposDoLayout("NA", "vFCPUFDest", "3.10")]
        public decimal ValorICMSFCP_UFDestino { get; set; }

        /// <summary>
        /// NA15 vICMSUFDest Valor do ICMS de partilha para a UF de destino
        /// </summary>
        [CamposDoLayout("NA", "vICMSUFDest", "3.10")]
        public decimal ValorICMS_UFDestino { get; set; }

        /// <summary>
        /// NA17 vICMSUFRemet Valor do ICMS de partilha para a UF do remetente
        /// </summary>
        [CamposDoLayout("NA", "vICMSUFRemet", "3.10")]
        public decimal ValorICMS_UFOrigem { get; set; }
    }
}
