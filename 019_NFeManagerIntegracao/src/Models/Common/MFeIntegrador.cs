using System.Collections.Generic;
using System.Xml.Serialization;

namespace NFeManager.Integracao.Models.Common
{
    /// <summary>
    /// The request and answer file of Ceará's MF-e integrator: MFeController_400 writes one
    /// &lt;Integrador&gt; per call into PastaInput (identifier, component, method and its
    /// parameters) and reads the answer with the same identifier from PastaOutput.
    /// </summary>
    [XmlRoot("Integrador")]
    public class MFeIntegrador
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
    /// The integrator's answer: retorno is the pipe-separated result of the method (session,
    /// code, …, Base64 of the SEFAZ answer); IdFila/IdPagamento answer the payment methods.
    /// </summary>
    public class Resposta
    {
        [XmlElement("retorno")]
        public string Retorno { get; set; }
        public string IdFila { get; set; }
        public string IdPagamento { get; set; }
    }
}
