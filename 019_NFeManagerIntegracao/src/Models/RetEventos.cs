using System;
using System.Xml;

namespace NFeManager.Integracao.Models
{
    /// <summary>
    /// Return of a sending, look-up or event (cancel, correction letter, voiding): the key, the
    /// protocol and its date, the digest values and the request and distribution XML.
    /// </summary>
    public class RetEventos : RetBase
    {
        public bool Denegada { get; set; }
        public bool Contingencia { get; set; }
        public string ChaveAcesso { get; set; }
        public string ProtocoloRetorno { get; set; }
        public string CodigoEvento { get; set; }
        public int SequenciaEvento { get; set; }
        public string DigestValueRequisicao { get; set; }
        public string DigestValueRetorno { get; set; }
        public bool EhRecibo { get; set; }
        public string NumeroRecibo { get; set; }
        public bool ReciboEmProcessamento { get; set; }
        public int TempoConsultaAssincrono { get; set; }
        public string RespXML { get; set; }
    }
}
