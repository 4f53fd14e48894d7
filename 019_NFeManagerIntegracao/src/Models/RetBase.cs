using System;
using System.Collections.Generic;

namespace NFeManager.Integracao.Models
{
    /// <summary>
    /// What every NFeController operation returns: whether SEFAZ authorized it, whether the call
    /// timed out or failed on HTTP, and the list of errors (never an exception).
    /// </summary>
    public class RetBase
    {
        // True unless a failure says otherwise: the services set it false on every failure only.
        public bool Autorizado { get; set; } = true;
        public bool TimeOut { get; set; }
        public bool ErroHttp { get; set; }
        public List<Erro> ListaErros { get; set; } = new List<Erro>();
        public string CodigoSucesso { get; set; }
        public string MensagemSucesso { get; set; }
        public DateTime? DataHoraRetornoSucesso { get; set; }
        public System.Xml.XmlNode XMLRetornoSucesso { get; set; }
        public DateTime? DataHoraEmissao { get; set; }
        public System.Xml.XmlNode XmlRequisicao { get; set; }
    }

    /// <summary>One error of a return: the SEFAZ or HTTP code, its text and the exception behind it.</summary>
    public class Erro
    {
        public string Codigo { get; set; }
        public string Descricao { get; set; }
        public Exception Ex { get; set; }
        public string XMLRetorno { get; set; }
    }
}
