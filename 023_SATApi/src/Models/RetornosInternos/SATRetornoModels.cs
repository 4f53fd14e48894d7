using System;

namespace SAT.Api.Models.RetornosInternos
{
    // The fields SATComunicacaoController reads out of a device reply (session|code|message|
    // sefazCode|sefazMessage|...), one class per reply shape.

    internal class SATRetornoBasicoModel
    {
        public string NumeroDaSessao { get; set; }
        public string CodigoRetorno { get; set; }
        public string MensagemCodigoRetorno { get; set; }
        public string CodigoSEFAZ { get; set; }
        public string MensagemCodigoSEFAZ { get; set; }
    }

    /// <summary>
    /// Activation reply: the certificate signing request (CSR) follows the basic fields.
    /// </summary>
    internal class SATRetornoCertificadoDigitalModel : SATRetornoBasicoModel
    {
        public string CSR { get; set; }
    }

    /// <summary>
    /// Sale, cancel and end-to-end replies: the CF-e (decoded from base64), its time stamp, key,
    /// total, buyer document and QR code signature.
    /// </summary>
    internal class SATRetornoAcaoFiscalModel : SATRetornoBasicoModel
    {
        public string arquivoCFeBase64 { get; set; }
        public DateTime timestamp { get; set; }
        public string ChaveConsulta { get; set; }
        public decimal ValorTotalCFe { get; set; }
        public string CPF_CNPJ { get; set; }
        public string AssinaturaQRCode { get; set; }
    }

    /// <summary>
    /// Log extraction reply: the decoded log text.
    /// </summary>
    internal class SATRetornoExtracaoLogsModel : SATRetornoBasicoModel
    {
        public string arquivoCFeBase64 { get; set; }
    }

    internal class SATRetornoConsultarStatusOperacionalModel : SATRetornoBasicoModel
    {
    }
}
