/*
 * Base class for the fiscal-document operations: status and registry lookups, access-key and
 * receipt queries, emission, cancellation, correction letters, range voiding, building
 * distribution XML, and generating standalone XML. Every member is virtual and throws
 * NotImplementedException by default. A subclass such as NFe_400 therefore overrides only what it
 * supports, and calling any other member fails at run time rather than at compile time.
 */
using NFeManager.API.Models;
using NFeManager.API.Models.XSD4;
using NFeManager.Integracao.Models;
using NFeManager.Integracao.Models.Enums;
using System;
using System.Xml;

namespace NFeManager.Integracao.Controllers.Services.Abstraction
{
    abstract class NF_Abstracao
    {
        public virtual RetBase ConsultarStatusServico(string UF) => throw new NotImplementedException();
        public virtual RetConsultaCadastro ConsultarCadastro(string UF, string CNPJ = null, string CPF = null, string InscricaoEstadual = null) => throw new NotImplementedException();
        public virtual RetEventos ConsultarChaveAcesso(string ChaveDeAcesso, bool CapturarChaveCorretaNoErro = false) => throw new NotImplementedException();
        /// <summary>
        /// Marked Obsolete, so callers compile with a warning that carries its message; the
        /// overload that takes a ReqNotaFiscal and the receipt number returns RetEventos instead.
        /// </summary>
        [Obsolete("Este Método não retorna a nota Completa em caso de sucesso, será substituído pelo método que retorna")]
        public virtual RetBase ConsultarRecibo(string NumeroRecibo, bool Contingencia = false) => throw new NotImplementedException();
        public virtual RetEventos ConsultarRecibo(ReqNotaFiscal nf, string NumeroRecibo) => throw new NotImplementedException();
        public virtual RetEventos InutilizarFaixa(ReqInutilizarFaixa DadosInutilizacao) => throw new NotImplementedException();
        public virtual RetEventos CancelarNota(ReqCancelamento Cancelar) => throw new NotImplementedException();
        public virtual RetEventos CartaCorrecao(ReqCartaCorrecao Correcao) => throw new NotImplementedException();
        public virtual RetEventos EmissaoNF(ReqNotaFiscal nf, bool EnvioSincrono = true) => throw new NotImplementedException();
        public virtual RetEventos EmissaoNFAssincrono(ReqNotaFiscal nf) => throw new NotImplementedException();
        /// <summary>
        /// The two overloads take the authorization either as a raw XmlNode or as an already parsed
        /// RetEventos; overriding one does not override the other.
        /// </summary>
        public virtual RetEventos MontarXMLDistribuicao(ReqNotaFiscal nf, XmlNode AutorizacaoDaNF) => throw new NotImplementedException();
        public virtual RetEventos MontarXMLDistribuicao(ReqNotaFiscal nf, RetEventos AutorizacaoDaNF) => throw new NotImplementedException();
        public virtual RetEventos MontarXMLDistribuicaoCancelamento(ReqCancelamento Cancelar, RetEventos RetCancelamento) => throw new NotImplementedException();
        public virtual RetEventos MontarXMLDistribuicaoInutilizacao(ReqInutilizarFaixa Inutilizar, RetEventos RetInutilizacao) => throw new NotImplementedException();
        public virtual RetXMLAvulso GerarXMLAvulso(ReqNotaFiscal nf) => throw new NotImplementedException();
        /// <summary>
        /// The send, cancellation and voiding variants take OmitirCabecalhoXML, which the base
        /// GerarXMLAvulso does not.
        /// </summary>
        public virtual RetXMLAvulso GerarXMLAvulsoEnvio(ReqNotaFiscal nf, bool Sincrono, bool OmitirCabecalhoXML) => throw new NotImplementedException();
        public virtual RetXMLAvulso GerarXMLAvulsoCancelamento(ReqCancelamento Cancelamento, bool OmitirCabecalhoXML) => throw new NotImplementedException();
        public virtual RetXMLAvulso GerarXMLAvulsoInutilizacao(ReqInutilizarFaixa Inutilizar, bool OmitirCabecalhoXML) => throw new NotImplementedException();

    }
}
