namespace NFeManager.Integracao.Models
{
    /// <summary>
    /// Totais da Nfe
    /// </summary>
    public class Totais
    {
        /// <summary>
        /// ICMSTot
        /// </summary>
        public TotalICMS ICMSTotal { get; set; }

        /// <summary>
        /// ISSQNtot
        /// </summary>
        public TotalISS ISSTotal { get; set; }

        /// <summary>
        /// retTrib
        /// </summary>
        public TotalRetTrib RetTribTotal { get; set; }
    }
}
