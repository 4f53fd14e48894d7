using System.Collections.Generic;
using System.Xml.Serialization;

namespace SAT.Api.Models.MFE
{
    // The request and reply files exchanged with the MF-e integrator through its input and output
    // folders (MFEController): <Integrador> with the call's unique Identificador, the Componente
    // and Metodo called with their Parametros, and, in a reply, the Resposta.

    [XmlRoot("Integrador")]
    public class Integrador
    {
        public Identificador Identificador { get; set; }
        public Componente Componente { get; set; }
        public Resposta Resposta { get; set; }
    }

    public class Identificador
    {
        public string Valor { get; set; }
    }

    public class Componente
    {
        [XmlAttribute]
        public string Nome { get; set; }
        public Metodo Metodo { get; set; }
    }

    public class Metodo
    {
        [XmlAttribute]
        public string Nome { get; set; }
        public Construtor Construtor { get; set; }
        public Parametros Parametros { get; set; }
    }

    public class Construtor
    {
        public Parametros Parametros { get; set; }
    }

    public class Parametros
    {
        [XmlElement("Parametro")]
        public List<Parametro> Parametro { get; set; }
    }

    public class Parametro
    {
        public string Nome { get; set; }
        public string Valor { get; set; }
    }

    /// <summary>
    /// The integrator's reply: Retorno is the device's pipe-separated answer for MF-e calls; the
    /// other fields are the card-payment (VFP-e) answers.
    /// </summary>
    public class Resposta
    {
        public string Retorno { get; set; }
        public string IdPagamento { get; set; }
        public string IdFila { get; set; }
        public string Mensagem { get; set; }
        public string StatusPagamento { get; set; }
        public string CodigoAutorizacao { get; set; }
        public string Bin { get; set; }
        public string DonoCartao { get; set; }
        public string DataExpiracao { get; set; }
        public string InstituicaoFinanceira { get; set; }
        public int Parcelas { get; set; }
        public int UltimosQuatroDigitos { get; set; }
        public string CodigoPagamento { get; set; }
        public decimal ValorPagamento { get; set; }
        public string Tipo { get; set; }
    }
}
