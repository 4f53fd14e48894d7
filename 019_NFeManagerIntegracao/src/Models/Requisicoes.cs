using System;
using System.Collections.Generic;
using System.Xml;

namespace NFeManager.Integracao.Models
{
    /// <summary>Cancelling an authorized note (event 110111), or by substitution (110112).</summary>
    public class ReqCancelamento
    {
        public string ChaveAcesso { get; set; }
        public string ChaveAcessoSubstituta { get; set; }
        public string Justificativa { get; set; }
        public string NumeroProtocolo { get; set; }
        public DateTime? DataHoraCancelamento { get; set; }
    }

    /// <summary>Correction letter (event 110110) for a note.</summary>
    public class ReqCartaCorrecao
    {
        public string ChaveAcesso { get; set; }
        public string CartaDeCorrecao { get; set; }
        public int SequencialEvento { get; set; }
    }

    /// <summary>Voiding a range of unused note numbers of a series.</summary>
    public class ReqInutilizarFaixa
    {
        public string CNPJEmitente { get; set; }
        public short Serie { get; set; }
        public uint NumeroInicial { get; set; }
        public uint NumeroFinal { get; set; }
        public string Justificativa { get; set; }
    }

    /// <summary>A request XML built and signed locally, not sent (contingency, later sending).</summary>
    public class RetXMLAvulso
    {
        // Valid unless the schema check fails (the services set it false then, and only then).
        public bool Valido { get; set; } = true;
        public string ChaveAcesso { get; set; }
        public string DigestValueRequisicao { get; set; }
        public XmlNode XMLRequisicao { get; set; }
        public List<Erro> ListaErros { get; set; } = new List<Erro>();
    }

    /// <summary>Taxpayer look-up return.</summary>
    public class RetConsultaCadastro : RetBase
    {
        public List<CadastroContribuinte> CadContribuinte { get; set; }
    }

    /// <summary>An XML fetched back from the cloud backup.</summary>
    public class RetRecuperarXML
    {
        public bool Sucesso { get; set; }
        public XmlNode XMLRetornoSucesso { get; set; }
        public List<Erro> ListaErros { get; set; }
    }
}
