using NFeManager.Integracao.Models.Attributes;
using NFeManager.Integracao.Models.Enums;

namespace NFeManager.Integracao.Models
{
    /// <summary>
    /// Reference to an earlier paper invoice in group BA of layout 3.10. It carries only the CNPJ
    /// and has no CPF, IE or model fields. All identifiers are strings, so leading zeros in series
    /// and number are kept as given.
    /// </summary>
    public class NFReferenciada
    {
        /// <summary>
        /// Código UF do emitente do documento fiscal
        /// </summary>
        [CamposDoLayout("BA", "cUF", "3.10")]
        public enumCodigoUFs UF { get; set; }
        /// <summary>
        /// AAMM da emissão
        /// </summary>
        [CamposDoLayout("BA", "AAMM", "3.10")]
        public string AnoMesEmissao { get; set; }
        /// <summary>
        /// Conteúdo do campo CNPJ do emitente da NF
        /// </summary>
        [CamposDoLayout("BA", "CNPJ", "3.10")]
        //12a. Edição Confaz/Sefaz
        public string CNPJEmitente { get; set; }
        /// <summary>
        /// Conteúdo do campo série do Documento Fiscal
        /// </summary>
        [CamposDoLayout("BA", "serie", "3.10")]
        //12a. Edição Confaz/Sefaz
        public string SerieDocumento { get; set; }
        /// <summary>
        /// Número do Documento Fiscal
        /// </summary>
        [CamposDoLayout("BA", "nNF", "3.10")]
        //12a. Edição Confaz/Sefaz
        public string NumeroDocumento { get; set; }
    }
}
