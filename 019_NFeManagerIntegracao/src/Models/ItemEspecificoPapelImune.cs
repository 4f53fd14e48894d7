namespace NFeManager.Integracao.Models
{
    using System;

    /// <summary>
    /// Este Grupo se destina a NF-e de venda de papel imune (Comunicado CAT-CAT17/2016)
    /// </summary>
    [Obsolete("Não utilizamos ainda")]
    public class ItemEspecificoPapelImune
    {
        /// <summary>
        /// RECOPI registration number of the immune-paper sale. The class is marked Obsolete, so
        /// using it raises a compiler warning.
        /// </summary>
        public string NumeroRECOPI { get; set; }
    }
}
