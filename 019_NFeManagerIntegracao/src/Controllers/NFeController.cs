#region Imports
using NFeManager.API.Controllers;
using NFeManager.API.Models;
using NFeManager.Integracao.Controllers.Services;
using NFeManager.Integracao.Controllers.Services.Abstraction;
using NFeManager.Integracao.Models;
using NFeManager.Integracao.Models.Enums;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Security.Cryptography;
using System.Threading;
using System.Xml;
#endregion

namespace NFeManager.Integracao.Controllers
{
    /// <summary>
    /// Facade over one NF_Abstracao chosen by document type and layout version. Every public
    /// operation first checks that the certificate exists and reports failures as a return object
    /// with ListaErros, not as an exception.
    /// </summary>
    public class NFeController
    {

        #region Campos

        private NFeConfigModel _config { get; set; }

        private enumDocFiscal _docFiscal { get; set; }

        private enumVersaoNFe _Versao { get; set; }

        private NF_Abstracao NFe { get; set; }

        private string _PastaXMLsAutorizadas { get; set; }
        private string _PastaXMLsDenegadas { get; set; }
        private string _PastaXMLsContingencias { get; set; }
        private string _PastaXMLsBackup { get; set; }

        private CertificadoController cert { get; set; }

        private ConfigGlobais _globais { get; set; }
        #endregion Campos

        #region Publics

        /// <summary>
        /// Instância o NFeController
        /// </summary>
        /// <param name="config">Configurações Globais</param>
        /// <param name="docFiscal">Documento Fiscal NFe ou NFCe</param>
        /// <param name="Versao">Versão do Layout, somente disponível 3.1 ou 4.0</param>
        public NFeController(ConfigGlobais config, enumDocFiscal docFiscal, enumVersaoNFe Versao)
        {
            _globais = config;
            // The service layer gets its own NFeConfigModel built from the global settings. tpAmb
            // and UF are passed as strings: tpAmb is the numeric value of the Ambiente enum, UF is
            // the enum name.
            _config = new NFeConfigModel
            {
                Certificado = config.Certificado,
                CertificadoSenha = config.CertificadoSenha,
                CertificadoTipo = config.CertificadoTipo,
                tpAmb = ((int)config.Ambiente).ToString(),
                UF = config.UF.ToString(),
                cUF = ((int)config.UF).ToString(),
                CNPJ = config.CNPJ,
                WSReceiveTimeout = config.TimeoutSolicitacao,
                PastaInput = config.PastaInput,
                PastaOutput = config.PastaOutput,
                CearaWebServicesSVRS = config.CearaWebServicesSVRS,
                MFE = config.MFE,
                WSSecurityProtocolType = config.WSProtocolType,
                PathFolderTemp = config.PastaXMLReqResp
            };

            // Only the folder paths are kept apart from _config, because the Gravar* helpers below
            // build dated subfolders under them.
            _PastaXMLsAutorizadas = config.PastaXMLsAutorizadas;
            _PastaXMLsDenegadas = config.PastaXMLsDenegadas;
            _PastaXMLsContingencias = config.PastaXMLsContingencias;
            _PastaXMLsBackup = config.PastaXMLsBackup;

            _docFiscal = docFiscal;
            _Versao = Versao;

            cert = new CertificadoController();

            // Ativar Gravação de XML na Nuvem
            XmlAzureBackup.XmlAzureBackupTimer.AtivarTimer(config.CNPJ, System.Windows.Forms.Application.StartupPath);
            // Must run last, since the chosen implementation receives _config, which has to be
            // fully built by then.
            InstanciaAbstracao();
        }

        #region Métodos Privados de Uso Geral

        /// <summary>
        /// Método Interno que determina qual das instâncias repetidas criadas baseadas em Versão do Documento Fiscal e Documento Fiscal, NFe ou NFCe
        /// </summary>
        private void InstanciaAbstracao()
        {
            // Only the four NFe/NFCe by 3.10/4.00 combinations are handled. Any other pair leaves
            // NFe null, and the later calls on NFe would then fail.
            if (_docFiscal == enumDocFiscal.NFe && _Versao == enumVersaoNFe.v3_10) { NFe = new NFe_310(_config); }
            else if (_docFiscal == enumDocFiscal.NFe && _Versao == enumVersaoNFe.v4_00) { NFe = new NFe_400(_config); }
            else if (_docFiscal == enumDocFiscal.NFCe && _Versao == enumVersaoNFe.v3_10) { NFe = new NFCe_310(_config); }
            else if (_docFiscal == enumDocFiscal.NFCe && _Versao == enumVersaoNFe.v4_00) { NFe = new NFCe_400(_config); }
        }
        #endregion

        #region Consulta Status de Comunicação com a SEFAZ

        /// <summary>
        /// Método utilizado para consultar o Status de Comunicação do Serviço, verificando a validade do certificado, UF e CNPJ a serem utilizados
        /// </summary>
        /// <param name="UF"></param>
        /// <returns></returns>
        public RetBase ConsultarStatusServico(enumCodigoUFs UF)
        {
            try
            {
                // A missing certificate is reported as a normal error result, so the service is
                // never called without one.
                if (!cert.CertificadoExiste(_config))
                {
                    return new RetBase { Autorizado = false, ListaErros = new List<Erro> { new Erro { Descricao = "Certificado não encontrado" } } };
                }
                return NFe.ConsultarStatusServico(UF.ToString());
            }
            catch (WebException ex)
            {
                // "0" is the code reported when the WebException has no HTTP response.
                var StatusCode = "0";
                HttpWebResponse resposta = null;
                // The cast sits in its own try so that a response that is not an HttpWebResponse
                // just leaves resposta null instead of escaping the handler.
                try { resposta = (HttpWebResponse)ex.Response; } catch (Exception) { }
                if (resposta != null) { StatusCode = ((int)resposta.StatusCode).ToString(); };

                // Timeout, DNS failure and connection refusal are all flagged TimeOut, meaning the
                // server was never reached. Any other WebException is flagged ErroHttp and carries
                // the HTTP status code.
                if (ex.Status == WebExceptionStatus.Timeout || ex.Status == WebExceptionStatus.NameResolutionFailure || ex.Status == WebExceptionStatus.ConnectFailure)
                {
                    return new RetBase { Autorizado = false, TimeOut = true, ListaErros = new List<Erro> { new Erro { Codigo = ex.Status.ToString(), Descricao = ex.Message, Ex = ex } } };
                }
                else
                {
                    return new RetBase { Autorizado = false, ErroHttp = true, ListaErros = new List<Erro> { new Erro { Codigo = StatusCode, Descricao = ex.Message, Ex = ex } } };
                }
            }
            catch (Exception ex)
            {
                return new RetBase { Autorizado = false, ListaErros = new List<Erro> { new Erro { Descricao = ex.Message, Ex = ex } } };
            }
        }
        #endregion

        #region Consulta Cadastro do Contribuinte

        /// <summary>
        /// Método utilizado para consultar o Cadastro de um Contribuinte baseado em CNPJ, CPF ou Inscrição Estadual, caso algum destes três documentos conste na
        /// base de dados da SEFAZ, o retorno contem um lista com os contribuintes encontrados 
        /// </summary>
        /// <param name="UF"></param>
        /// <param name="CNPJ"></param>
        /// <param name="CPF"></param>
        /// <param name="InscricaoEstadual"></param>
        /// <returns></returns>
        public RetConsultaCadastro ConsultarCadastro(enumCodigoUFs UF, string CNPJ = null, string CPF = null, string InscricaoEstadual = null)
        {
            try
            {
                if (!cert.CertificadoExiste(_config))
                {
                    return new RetConsultaCadastro { Autorizado = false, ListaErros = new List<Erro> { new Erro { Descricao = "Certificado não encontrado" } } };
                }
                return NFe.ConsultarCadastro(UF.ToString(), CNPJ, CPF, InscricaoEstadual);
            }
            catch (WebException ex)
            {
                // Same WebException classification as in ConsultarStatusServico.
                var StatusCode = "0";
                HttpWebResponse resposta = null;
                try { resposta = (HttpWebResponse)ex.Response; } catch (Exception) { }
                if (resposta != null) { StatusCode = ((int)resposta.StatusCode).ToString(); };

                if (ex.Status == WebExceptionStatus.Timeout || ex.Status == WebExceptionStatus.NameResolutionFailure || ex.Status == WebExceptionStatus.ConnectFailure)
                {
                    return new RetConsultaCadastro { Autorizado = false, TimeOut = true, ListaErros = new List<Erro> { new Erro { Codigo = ex.Status.ToString(), Descricao = ex.Message, Ex = ex } } };
                }
                else
                {
                    return new RetConsultaCadastro { Autorizado = false, ErroHttp = true, ListaErros = new List<Erro> { new Erro { Codigo = StatusCode, Descricao = ex.Message, Ex = ex } } };
                }
            }
            catch (Exception ex)
            {
                return new RetConsultaCadastro { Autorizado = false, ListaErros = new List<Erro> { new Erro { Descricao = ex.Message, Ex = ex } } };
            }
        }
        #endregion

        #region Consultar Retorno de Envio de XMLs
        /// <summary>
        /// Consultar o Recibo da Nota, que retorna a NF (NFe ou NFCe) e Eventos referentes ao recibo, como está a NF, se foi Autorizada, Rejeitada, Denegada obtendo os Retornos dos 
        /// do envio de Cancelamento, CartaCorreção, como também os motivos, Inutilização possui o seu próprio método porém o retorno se assemelha ao mesmo desta Consulta.
        /// 
        /// Este método está obsoleto pois o retorno em caso de sucesso não contem o XML completo por isto recomend-se usar o ConsultarRecibo, onde receberá o XML Completo.
        /// </summary>
        /// <param name="NumeroRecibo"></param>
        /// <returns></returns>
        [Obsolete("Este Método não retorna a nota Completa em caso de sucesso")]
        public RetBase ConsultarRecibo(string NumeroRecibo)
        {
            List<Erro> ListaErros = new List<Erro>();
            // The receipt number must be exactly 15 characters. This check runs outside the try,
            // so a null NumeroRecibo throws instead of returning an error.
            if (NumeroRecibo.Length != 15) { ListaErros.Add(new Erro { Descricao = "Número do Recibo deve conter 15 dígitos." }); }

            if (ListaErros.Count > 0)
            {
                return new RetBase { Autorizado = false, ListaErros = ListaErros };
            }
            if (!cert.CertificadoExiste(_config))
            {
                return new RetBase { Autorizado = false, ListaErros = new List<Erro> { new Erro { Descricao = "Certificado não encontrado" } } };
            }

            try
            {
                // The second argument false is passed to the service as it stands; this overload
                // does not save any files.
                return NFe.ConsultarRecibo(NumeroRecibo, false);
            }
            catch (WebException ex)
            {
                return CreateException(ex);
            }
            catch (CryptographicException ex)
            {
                return CreateException(ex);
            }
            catch (Exception ex)
            {
                return CreateException(ex);
            }
        }

        /// <summary>
        /// 
        /// Consultar o Recibo da Nota, que retorna a NF (NFe ou NFCe) e Eventos referentes ao recibo, como está a NF, se foi Autorizada, Rejeitada, Denegada obtendo os Retornos dos 
        /// do envio de Cancelamento, CartaCorreção, como também os motivos, Inutilização possui o seu próprio método porém o retorno se assemelha ao mesmo desta Consulta.
        /// </summary>
        /// <param name="nf"></param>
        /// <param name="NumeroRecibo"></param>
        /// <returns></returns>
        public RetEventos ConsultarRecibo(ReqNotaFiscal nf, string NumeroRecibo)
        {
            List<Erro> ListaErros = new List<Erro>();
            // Same 15-character receipt rule as the obsolete overload, also checked outside the
            // try.
            if (NumeroRecibo.Length != 15) { ListaErros.Add(new Erro { Descricao = "Número do Recibo deve conter 15 dígitos." }); }

            if (ListaErros.Count > 0)
            {
                return new RetEventos { Autorizado = false, ListaErros = ListaErros };
            }
            if (!cert.CertificadoExiste(_config))
            {
                return new RetEventos { Autorizado = false, ListaErros = new List<Erro> { new Erro { Descricao = "Certificado não encontrado" } } };
            }

            try
            {
                // When the status is resolved, the returned document is saved. Authorized and
                // denied results go to their own folders, both dated by the emission date.
                RetEventos ret = NFe.ConsultarRecibo(nf, NumeroRecibo);
                // Convert.ToDateTime needs a parseable DataHoraEmissao. Any save failure is
                // swallowed inside GravarXMLAutorizado, so ret is still returned.
                if (ret.Autorizado) { GravarXMLAutorizado(ret.XMLRetornoSucesso.OuterXml, ret.ChaveAcesso, Convert.ToDateTime(ret.DataHoraEmissao), ret.CodigoEvento, ret.SequenciaEvento); }
                if (ret.Denegada) { GravarXMLDenegado(ret.XMLRetornoSucesso.OuterXml, ret.ChaveAcesso, Convert.ToDateTime(ret.DataHoraEmissao)); }
                return ret;
            }
            catch (WebException ex)
            {
                return CreateException(ex);
            }
            catch (CryptographicException ex)
            {
                return CreateException(ex);
            }
            catch (Exception ex)
            {
                return CreateException(ex);
            }
        }
        #endregion

        #region Consultar NF pela Chave de Acesso

        /// <summary>
        /// Consultar a NF baseada na Chave de Acesso, retona o XML com os Protocolos da NF e Respostas dos Eventos de Cancelamento, CCe, Manifestação.
        /// </summary>
        /// <param name="ChaveDeAcesso"></param>
        /// <returns></returns>
        public RetEventos ConsultarChaveAcesso(string ChaveDeAcesso, bool CapturarChaveCorretaNoErro = false)
        {
            List<Erro> ListaErros = new List<Erro>();
            if (!cert.CertificadoExiste(_config))
            {
                return new RetEventos { Autorizado = false, ListaErros = new List<Erro> { new Erro { Descricao = "Certificado não encontrado" } } };
            }

            // An access key must be exactly 44 characters. Only the length is checked here, not
            // the content.
            if (ChaveDeAcesso.Length != 44) { ListaErros.Add(new Erro { Descricao = "Chave de Acesso deve conter 44 dígitos." }); }

            if (ListaErros.Count > 0)
            {
                return new RetEventos { Autorizado = false, ListaErros = ListaErros };
            }

            try
            {
                // CapturarChaveCorretaNoErro is passed straight through to the service.
                return NFe.ConsultarChaveAcesso(ChaveDeAcesso, CapturarChaveCorretaNoErro);
            }
            catch (WebException ex)
            {
                return CreateException(ex);
            }
            catch (CryptographicException ex)
            {
                return CreateException(ex);
            }
            catch (Exception ex)
            {
                return CreateException(ex);
            }
        }
        #endregion

        #region Inutilizar Faixa de NF

        /// <summary>
        /// Inutilzar Faixa de Numerações não utilizadas ou com o envio parcial das NFes por algum motivo como queda de energia, etc..
        /// </summary>
        /// <param name="Inutilizar"></param>
        /// <returns></returns>
        public RetEventos InutilizarFaixa(ReqInutilizarFaixa Inutilizar)
        {
            List<Erro> ListaErros = new List<Erro>();
            if (!cert.CertificadoExiste(_config))
            {
                return new RetEventos { Autorizado = false, ListaErros = new List<Erro> { new Erro { Descricao = "Certificado não encontrado" } } };
            }

            // Justificativa is trimmed before both bounds are checked, so padding does not count.
            // Valid lengths are 15 to 255; a null Justificativa throws outside the try.
            if (Inutilizar.Justificativa.Trim().Length < 15) { ListaErros.Add(new Erro { Descricao = "Justificativa deverá ter mais de 15 caracteres." }); }
            if (Inutilizar.Justificativa.Trim().Length > 255) { ListaErros.Add(new Erro { Descricao = "Justificativa deverá ter até 255 caracteres." }); }
            // Equal start and end numbers are allowed, which voids a single number.
            if (Inutilizar.NumeroInicial > Inutilizar.NumeroFinal) { ListaErros.Add(new Erro { Descricao = "'Número Inicial' deve ser Menor ou igual ao 'Número Final'" }); }
            // CNPJEmitente must be 14 characters; a null value throws here.
            if (Inutilizar.CNPJEmitente.Length != 14) { ListaErros.Add(new Erro { Descricao = "CNPJ do Emitente deve ser informado" }); }

            if (ListaErros.Count > 0)
            {
                return new RetEventos { Autorizado = false, ListaErros = ListaErros };
            }

            try
            {
                RetEventos ret = NFe.InutilizarFaixa(Inutilizar);
                // The model code used in the file is the int value of _docFiscal. The folder date
                // comes from the return timestamp, because a voided range has no emission date.
                if (ret.Autorizado) { GravarXMLInutilizado(ret.XMLRetornoSucesso.OuterXml, ((int)_docFiscal).ToString(), Inutilizar.Serie, Inutilizar.NumeroInicial, Inutilizar.NumeroFinal, Convert.ToDateTime(ret.DataHoraRetornoSucesso), ret.ChaveAcesso); }
                return ret;
            }
            catch (WebException ex)
            {
                return CreateException(ex);
            }
            catch (CryptographicException ex)
            {
                return CreateException(ex);
            }
            catch (Exception ex)
            {
                return CreateException(ex);
            }
        }

        #endregion

        #region Cancelar NF

        /// <summary>
        /// Cancelar Notas Fiscais Autorizadas, obrigatório além dos dados da NF a Chave de Acesso, pode ser realizada em até 24 Horas a partir da emissão. 
        /// A partir de 24 Horas deverá ser utilizado o Método de EMManifestacao para que o Destinatário execute o Cancelamento.
        /// 
        /// O 'Motivo' deve ter mais de 15 caracteres.
        /// </summary>
        /// <param name="Cancelar"></param>
        /// <returns></returns>
        public RetEventos CancelarNota(ReqCancelamento Cancelar)
        {
            List<Erro> ListaErros = new List<Erro>();
            if (!cert.CertificadoExiste(_config))
            {
                return new RetEventos { Autorizado = false, ListaErros = new List<Erro> { new Erro { Descricao = "Certificado não encontrado" } } };
            }

            // Same 15..255 trimmed-justification rule as InutilizarFaixa.
            if (Cancelar.Justificativa.Trim().Length < 15) { ListaErros.Add(new Erro { Descricao = "Justificativa deverá ter mais de 15 caracteres." }); }
            if (Cancelar.Justificativa.Trim().Length > 255) { ListaErros.Add(new Erro { Descricao = "Justificativa deverá ter até 255 caracteres." }); }
            if (Cancelar.ChaveAcesso.Length != 44) { ListaErros.Add(new Erro { Descricao = "Chave de Acesso deve conter 44 dígitos." }); }
            // The replacement key is optional. When present it must be 44 characters, and its
            // character at index 34 must be "9". The length test runs first, so Substring never
            // goes out of range.
            if (!string.IsNullOrEmpty(Cancelar.ChaveAcessoSubstituta))
            {
                if (Cancelar.ChaveAcessoSubstituta.Length != 44) { ListaErros.Add(new Erro { Descricao = "Chave de Acesso Substituta deve conter 44 dígitos." }); }
                else if (Cancelar.ChaveAcessoSubstituta.Substring(34, 1) != "9") { ListaErros.Add(new Erro { Descricao = "Chave de Acesso Substituta deve ser de uma Contingência." }); }
            }

            if (ListaErros.Count > 0)
            {
                return new RetEventos { Autorizado = false, ListaErros = ListaErros };
            }

            try
            {
                RetEventos ret = NFe.CancelarNota(Cancelar);
                // A cancellation is saved as an event file named after the key, the event code and
                // the sequence, dated by the return timestamp.
                if (ret.Autorizado) { GravarXMLAutorizado(ret.XMLRetornoSucesso.OuterXml, ret.ChaveAcesso, Convert.ToDateTime(ret.DataHoraRetornoSucesso), ret.CodigoEvento, ret.SequenciaEvento); }
                return ret;
            }
            catch (WebException ex)
            {
                return CreateException(ex);
            }
            catch (CryptographicException ex)
            {
                return CreateException(ex);
            }
            catch (Exception ex)
            {
                return CreateException(ex);
            }
        }
        #endregion

        #region Enviar CCe

        /// <summary>
        /// Maneira de enviar uma Carta de Correção para uma nota informada, a carta de correção pode ser enviada em um intervalo de 1 hora, até 10 cartas por em um tempo 24 horas.
        /// O 'CartaCorrecao' deve conter mais de 15 caracteres, porém não pode conter possuir mais de 1000 caracteres ou não será aceita pela SEFAZ.
        /// </summary>
        /// <param name="CartaDeCorrecao"></param>
        /// <returns></returns>
        public RetEventos CartaCorrecao(ReqCartaCorrecao CartaDeCorrecao)
        {
            List<Erro> ListaErros = new List<Erro>();
            if (!cert.CertificadoExiste(_config))
            {
                return new RetEventos { Autorizado = false, ListaErros = new List<Erro> { new Erro { Descricao = "Certificado não encontrado" } } };
            }

            // The correction text is trimmed and must be 15 to 1000 characters.
            if (CartaDeCorrecao.CartaDeCorrecao.Trim().Length < 15) { ListaErros.Add(new Erro { Descricao = "Carta de Correção deverá ter mais de 15 caracteres." }); }
            if (CartaDeCorrecao.CartaDeCorrecao.Trim().Length > 1000) { ListaErros.Add(new Erro { Descricao = "Carta de Correção deverá ter até 1000 caracteres." }); }
            if (CartaDeCorrecao.ChaveAcesso.Length != 44) { ListaErros.Add(new Erro { Descricao = "Chave de Acesso deve conter 44 dígitos." }); }

            if (ListaErros.Count > 0)
            {
                return new RetEventos { Autorizado = false, ListaErros = ListaErros };
            }

            try
            {
                RetEventos ret = NFe.CartaCorrecao(CartaDeCorrecao);
                // Each accepted correction letter gets its own file, because the sequence number
                // is part of the file name.
                if (ret.Autorizado) { GravarXMLAutorizado(ret.XMLRetornoSucesso.OuterXml, ret.ChaveAcesso, Convert.ToDateTime(ret.DataHoraRetornoSucesso), ret.CodigoEvento, ret.SequenciaEvento); }
                return ret;
            }
            catch (WebException ex)
            {
                return CreateException(ex);
            }
            catch (CryptographicException ex)
            {
                return CreateException(ex);
            }
            catch (Exception ex)
            {
                return CreateException(ex);
            }
        }

        #endregion

        #region Envio de Notas Fiscais 

        /// <summary>
        /// Emissão de NFe, a resposta do e o padrão Sincrono, que retorna como autorizada ou não o envio da Nota, caso ocorra em um possível Timeout da consulta, 
        /// recomenda-se atráves da resposta que em fornecida como Response, consultar a NF pela Chave de Acesso atráves do Método ConsultarChaveAcesso
        /// 
        /// </summary>
        /// <param name="NotaFiscal"></param>
        /// <param name="EnvioSincrono"></param>
        /// <returns></returns>
        public RetEventos EnviarNF(ReqNotaFiscal NotaFiscal, bool EnvioSincrono = true)
        {
            try
            {
                if (!cert.CertificadoExiste(_config))
                {
                    return new RetEventos { Autorizado = false, ListaErros = new List<Erro> { new Erro { Descricao = "Certificado não encontrado" } } };
                }

                // EnvioSincrono is forwarded as it stands. Only Autorizado or Denegada results are
                // written to disk; rejections are only returned.
                RetEventos ret = NFe.EmissaoNF(NotaFiscal, EnvioSincrono);
                if (ret.Autorizado) { GravarXMLAutorizado(ret.XMLRetornoSucesso.OuterXml, ret.ChaveAcesso, Convert.ToDateTime(ret.DataHoraEmissao), ret.CodigoEvento, ret.SequenciaEvento); }
                if (ret.Denegada) { GravarXMLDenegado(ret.XMLRetornoSucesso.OuterXml, ret.ChaveAcesso, Convert.ToDateTime(ret.DataHoraEmissao)); }
                return ret;
            }
            catch (WebException ex)
            {
                return CreateException(ex);
            }
            catch (CryptographicException ex)
            {
                return CreateException(ex);
            }
            catch (Exception ex)
            {
                return CreateException(ex);
            }
        }

        /// <summary>
        /// Forma de envio Assincrono, retorna um Recibo da NF que deverá ser consultado posteriormente.
        /// </summary>
        /// <param name="NotaFiscal"></param>
        /// <returns></returns>
        public RetEventos EnviarNFAssincrono(ReqNotaFiscal NotaFiscal)
        {
            try
            {
                if (!cert.CertificadoExiste(_config))
                {
                    return new RetEventos { Autorizado = false, ListaErros = new List<Erro> { new Erro { Descricao = "Certificado não encontrado" } } };
                }

                // Only the receipt comes back here, so nothing is saved. Saving happens later
                // through ConsultarRecibo(nf, recibo).
                return NFe.EmissaoNFAssincrono(NotaFiscal);
            }
            catch (WebException ex)
            {
                return CreateException(ex);
            }
            catch (CryptographicException ex)
            {
                return CreateException(ex);
            }
            catch (Exception ex)
            {
                return CreateException(ex);
            }
        }

        /// <summary>
        /// Envio Contingencia Offline Não tendo que validar a conexão da Rede com a Internet
        /// </summary>
        /// <param name="NotaFiscal"></param>
        /// <returns></returns>
        public RetEventos EnviarNFContingenciaOffLine(ReqNotaFiscal NotaFiscal)
        {
            List<Erro> ListaErros = new List<Erro>();
            if (!cert.CertificadoExiste(_config))
            {
                return new RetEventos { Autorizado = false, ListaErros = new List<Erro> { new Erro { Descricao = "Certificado não encontrado" } } };
            }

            // Only TipoEmissao Emissao9 is accepted on this path. All three checks run before any
            // result is returned, so the caller sees every problem at once.
            if (NotaFiscal.TipoEmissao != enumTipoEmissao.Emissao9)
            {
                ListaErros.Add(new Erro { Descricao = "Tipo de Emissão, deve ser uma compatível com Contingência Offline." });
            }
            if (!NotaFiscal.ContingenciaDataEntrada.HasValue)
            {
                ListaErros.Add(new Erro { Descricao = "Data de Entrada em Contingência é obrigatório" });
            }
            if (string.IsNullOrEmpty(NotaFiscal.ContingenciaJustificativa))
            {
                ListaErros.Add(new Erro { Descricao = "Justificativa da Contingência Offline deve ser preenchida." });
            }
            else if (NotaFiscal.ContingenciaJustificativa.Length < 15)
            {
                ListaErros.Add(new Erro { Descricao = "Justificativa da Contingência Offline deve ser preenchida com mais de 15 caracteres." });
            }

            if (ListaErros.Count > 0)
            {
                return new RetEventos { Autorizado = false, ListaErros = ListaErros };
            }

            // The XML is only generated and signed locally; nothing is sent to the service on this
            // path.
            RetXMLAvulso xml = GerarXMLAvulso(NotaFiscal, null);
            if (xml.Valido)
            {
                // Contingencia marks the note as pending transmission. No response exists yet, so
                // the request digest and the request XML also fill the response fields.
                RetEventos ret = new RetEventos
                {
                    Contingencia = true,
                    ChaveAcesso = xml.ChaveAcesso,
                    DigestValueRequisicao = xml.DigestValueRequisicao,
                    DigestValueRetorno = xml.DigestValueRequisicao,
                    XMLRetornoSucesso = xml.XMLRequisicao,
                    XmlRequisicao = xml.XMLRequisicao,
                };
                // Saved under the contingency folder, dated by the note's DataEmissao and not by
                // the current time.
                GravarXMLContingenciaOffLine(xml.XMLRequisicao.OuterXml, xml.ChaveAcesso, NotaFiscal.DataEmissao);
                return ret;
            }
            else
            {
                return new RetEventos
                {
                    Autorizado = false,
                    ListaErros = xml.ListaErros,
                    XmlRequisicao = xml.XMLRequisicao
                };
            }
        }

        /// <summary>
        /// Gerar Chave de Acesso atravéz dos Parametros da NF
        /// </summary>
        /// <param name="DataEmissao"></param>
        /// <param name="CodigoUF"></param>
        /// <param name="CNPJEmitente"></param>
        /// <param name="ModeloDocumento"></param>
        /// <param name="SerieDocumento"></param>
        /// <param name="NumeroDocumento"></param>
        /// <param name="TipoEmissao"></param>
        /// <returns></returns>
        public string GerarChaveAcesso(DateTime DataEmissao, string CodigoUF, string CNPJEmitente, string ModeloDocumento, string SerieDocumento, string NumeroDocumento, string TipoEmissao)
        {
            // The year and month of emission as yyMM. For example, a note issued in March of year
            // ...24 gives "2403".
            string aamm = DataEmissao.ToString("yyMM");
            // cNF has to be computed first, because the key itself is built from it.
            string cNF = XmlController.getcNF(CodigoUF, aamm, CNPJEmitente, ModeloDocumento, SerieDocumento, NumeroDocumento, TipoEmissao);
            return XmlController.getChNFe(CodigoUF, aamm, CNPJEmitente, ModeloDocumento, SerieDocumento, NumeroDocumento, TipoEmissao, cNF);
        }

        #endregion

        #region Gravar XMLs nas Pastas

        /// <summary>
        /// Gravação dos XMls de Distribuição na Pasta XMLAutorizados com a Estrutura Ano,Mes e Data.
        /// </summary>
        /// <param name="ConteudoXML"></param>
        /// <param name="ChaveAcesso"></param>
        /// <param name="DataDaPasta"></param>
        /// <param name="CodigoEvento"></param>
        /// <param name="sequencialEvento"></param>
        private void GravarXMLAutorizado(string ConteudoXML, string ChaveAcesso, DateTime DataDaPasta, string CodigoEvento = null, int sequencialEvento = 0)
        {
            try
            {
                // Without a key no file name can be built, so nothing is written.
                if (string.IsNullOrEmpty(ChaveAcesso)) { return; }

                // Folder layout is yyyy\MM\dd under the base folder. TrimEnd stops a trailing
                // separator on the base path from doubling.
                string CaminhoPasta = DataDaPasta.ToString("yyyy") + Path.DirectorySeparatorChar + DataDaPasta.ToString("MM") + Path.DirectorySeparatorChar + DataDaPasta.ToString("dd");
                string PastaCompleta = _PastaXMLsAutorizadas.TrimEnd(Path.DirectorySeparatorChar) + Path.DirectorySeparatorChar + CaminhoPasta;

                // Events use "<key>_<code>_<seq>-procEventoNFe" with the sequence padded to two
                // digits, so sequence 1 gives "_01". Notes without an event code use
                // "<key>-procNFe".
                string NomeArquivoPasta = ChaveAcesso + (!string.IsNullOrEmpty(CodigoEvento) ? "_" + CodigoEvento + "_" + sequencialEvento.ToString("00") + "-procEventoNFe" : "-procNFe");

                // Se não tem o arquivo grava e envia para a Nuvem
                if (!File.Exists(Path.Combine(PastaCompleta, NomeArquivoPasta + ".xml")))
                {
                    XmlController.CreateXmlFile(ConteudoXML, PastaCompleta, NomeArquivoPasta);
                    Console.WriteLine("Enviando para Nuvem a partir de: " + PastaCompleta + " - Arquivo: " + NomeArquivoPasta + ".xml - CNPJ: " + _config.CNPJ);
                    EnviarArquivoNuvem(Path.Combine(PastaCompleta, NomeArquivoPasta + ".xml"));
                }

                /*
                 * APP BACKUP
                 */
                if (!string.IsNullOrEmpty(_PastaXMLsBackup))
                {
                    string PastaBackupCompleta = _PastaXMLsBackup.TrimEnd(Path.DirectorySeparatorChar) + Path.DirectorySeparatorChar + CaminhoPasta;
                    if (!File.Exists(Path.Combine(PastaBackupCompleta, NomeArquivoPasta + ".xml")))
                    {
                        XmlController.CreateXmlFile(ConteudoXML, PastaBackupCompleta, NomeArquivoPasta);
                    }
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Gravação dos XMls de Inutilização na Pasta XMLAutorizados com a Estrutura Ano,Mes e Data.
        /// </summary>
        /// <param name="ConteudoXML"></param>
        /// <param name="Modelo"></param>
        /// <param name="Serie"></param>
        /// <param name="NumeroInicial"></param>
        /// <param name="NumeroFinal"></param>
        /// <param name="DataDaPasta"></param>
        /// <param name="ChaveAcesso"></param>
        private void GravarXMLInutilizado(string ConteudoXML, string Modelo, short Serie, uint NumeroInicial, uint NumeroFinal, DateTime DataDaPasta, string ChaveAcesso)
        {
            try
            {
                string CaminhoPasta = DataDaPasta.ToString("yyyy") + Path.DirectorySeparatorChar + DataDaPasta.ToString("MM") + Path.DirectorySeparatorChar + DataDaPasta.ToString("dd");
                string PastaCompleta = _PastaXMLsAutorizadas.TrimEnd(Path.DirectorySeparatorChar) + Path.DirectorySeparatorChar + CaminhoPasta;

                // Voided ranges are named by the key returned from the service. Modelo, Serie and
                // the range numbers are accepted but not used in the name.
                string NomeArquivoPasta = ChaveAcesso + "-inutNFe";

                // Se não tem o arquivo grava e envia para a Nuvem
                if (!File.Exists(Path.Combine(PastaCompleta, NomeArquivoPasta + ".xml")))
                {
                    XmlController.CreateXmlFile(ConteudoXML, PastaCompleta, NomeArquivoPasta);
                    EnviarArquivoNuvem(Path.Combine(PastaCompleta, NomeArquivoPasta + ".xml"));
                }

                /*
                 * APP BACKUP
                 */
                if (!string.IsNullOrEmpty(_PastaXMLsBackup))
                {
                    string PastaBackupCompleta = _PastaXMLsBackup.TrimEnd(Path.DirectorySeparatorChar) + Path.DirectorySeparatorChar + CaminhoPasta;
                    if (!File.Exists(Path.Combine(PastaBackupCompleta, NomeArquivoPasta + ".xml")))
                    {
                        XmlController.CreateXmlFile(ConteudoXML, PastaBackupCompleta, NomeArquivoPasta);
                    }
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Gravação dos XMls Contingência OffLine na Pasta ContingenciaOffLine com a Estrutura Ano,Mes e Data.
        /// </summary>
        /// <param name="ConteudoXML"></param>
        /// <param name="ChaveAcesso"></param>
        /// <param name="DataDaPasta"></param>
        private void GravarXMLContingenciaOffLine(string ConteudoXML, string ChaveAcesso, DateTime DataDaPasta)
        {
            try
            {
                // Contingency files get no cloud upload and no backup copy until they are
                // authorized and saved as procNFe.
                if (string.IsNullOrEmpty(ChaveAcesso)) { return; }

                string CaminhoPasta = DataDaPasta.ToString("yyyy") + Path.DirectorySeparatorChar + DataDaPasta.ToString("MM") + Path.DirectorySeparatorChar + DataDaPasta.ToString("dd");
                string PastaCompleta = _PastaXMLsContingencias.TrimEnd(Path.DirectorySeparatorChar) + Path.DirectorySeparatorChar + CaminhoPasta;

                string NomeArquivoPasta = ChaveAcesso + "-contNFe";

                // Se não tem o arquivo grava
                if (!File.Exists(Path.Combine(PastaCompleta, NomeArquivoPasta + ".xml")))
                {
                    XmlController.CreateXmlFile(ConteudoXML, PastaCompleta, NomeArquivoPasta);
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Gravação dos XMls de Distribuição na Pasta XMLDenegado com a Estrutura Ano,Mes e Data.
        /// </summary>
        /// <param name="ConteudoXML"></param>
        /// <param name="ChaveAcesso"></param>
        /// <param name="DataDaPasta"></param>
        private void GravarXMLDenegado(string ConteudoXML, string ChaveAcesso, DateTime DataDaPasta)
        {
            try
            {
                // Same dated layout as authorized files, under the denied folder with a
                // "-denegNFe" suffix.
                if (string.IsNullOrEmpty(ChaveAcesso)) { return; }

                string CaminhoPasta = DataDaPasta.ToString("yyyy") + Path.DirectorySeparatorChar + DataDaPasta.ToString("MM") + Path.DirectorySeparatorChar + DataDaPasta.ToString("dd");
                string PastaCompleta = _PastaXMLsDenegadas.TrimEnd(Path.DirectorySeparatorChar) + Path.DirectorySeparatorChar + CaminhoPasta;

                string NomeArquivoPasta = ChaveAcesso + "-denegNFe";

                // Se não tem o arquivo grava e envia para a Nuvem
                if (!File.Exists(Path.Combine(PastaCompleta, NomeArquivoPasta + ".xml")))
                {
                    XmlController.CreateXmlFile(ConteudoXML, PastaCompleta, NomeArquivoPasta);
                    EnviarArquivoNuvem(Path.Combine(PastaCompleta, NomeArquivoPasta + ".xml"));
                }

                /*
                 * APP BACKUP
                 */
                if (!string.IsNullOrEmpty(_PastaXMLsBackup))
                {
                    string PastaBackupCompleta = _PastaXMLsBackup.TrimEnd(Path.DirectorySeparatorChar) + Path.DirectorySeparatorChar + CaminhoPasta;
                    if (!File.Exists(Path.Combine(PastaBackupCompleta, NomeArquivoPasta + ".xml")))
                    {
                        XmlController.CreateXmlFile(ConteudoXML, PastaBackupCompleta, NomeArquivoPasta);
                    }
                }
            }
            catch (Exception)
            {
            }
        }

        #endregion

        #region Montar XMLs de Distribuição dos Arquivos de Request e Response

        /// <summary>
        /// Métodos que verificam o status e só enviam caso necessário.
        /// 
        /// Montar o XML de Distribuição do XMLAutorizado, já com o protocolo. 
        /// Poderá ser usado em recuperações de Contingência Offline ou caso o retorno não seja vinculado a NFe (Response)
        /// Opctional GravarNaPasta = Gravar o XML diretamente na Pasta XMLAutorizados
        /// </summary>
        /// <param name="nf"></param>
        /// <param name="AutorizacaoDaNF"></param>
        /// <param name="GravarNaPasta"></param>
        /// <returns></returns>
        public RetEventos MontarXMLDistribuicao(ReqNotaFiscal nf, XmlNode AutorizacaoDaNF, bool GravarNaPasta = true)
        {

            // Builds the distribution XML from a response node the caller already holds.
            // GravarNaPasta decides whether it is saved as in the online flows.
            if (!cert.CertificadoExiste(_config)) { return new RetEventos { Autorizado = false, ListaErros = new List<Erro> { new Erro { Descricao = "Certificado não encontrado" } } }; }
            RetEventos ret = NFe.MontarXMLDistribuicao(nf, AutorizacaoDaNF);
            // The non-short-circuit & still gives the same result here, because both operands are
            // plain booleans.
            if (ret.Autorizado & GravarNaPasta) { GravarXMLAutorizado(ret.XMLRetornoSucesso.OuterXml, ret.ChaveAcesso, Convert.ToDateTime(ret.DataHoraEmissao), ret.CodigoEvento, ret.SequenciaEvento); }
            if (ret.Denegada & GravarNaPasta) { GravarXMLDenegado(ret.XMLRetornoSucesso.OuterXml, ret.ChaveAcesso, Convert.ToDateTime(ret.DataHoraEmissao)); }
            return ret;
        }

        /// <summary>
        /// Métodos que verificam o status e só enviam caso necessário.
        /// 
        /// Montar o XML de Distribuição do XMLAutorizado, já com o protocolo. 
        /// Poderá ser usado em recuperações de Contingência Offline ou caso o retorno não seja vinculado ao XML da NFe (Request)
        /// Opctional GravarNaPasta = Gravar o XML diretamente na Pasta XMLAutorizados
        /// </summary>
        /// <param name="nf"></param>
        /// <param name="AutorizacaoDaNF"></param>
        /// <param name="GravarNaPasta"></param>
        /// <returns></returns>
        public RetEventos MontarXMLDistribuicao(ReqNotaFiscal nf, RetEventos AutorizacaoDaNF, bool GravarNaPasta = true)
        {

            // The four protocol fields are required before the service is called. The first one
            // missing is the only one reported.
            if (string.IsNullOrEmpty(AutorizacaoDaNF.ChaveAcesso)) { return new RetEventos { Autorizado = false, ListaErros = new List<Erro> { new Erro { Descricao = "Chave de Acesso não Informado" } } }; }
            if (string.IsNullOrEmpty(AutorizacaoDaNF.CodigoSucesso)) { return new RetEventos { Autorizado = false, ListaErros = new List<Erro> { new Erro { Descricao = "CódigoSucesso não informado" } } }; }
            if (!AutorizacaoDaNF.DataHoraRetornoSucesso.HasValue) { return new RetEventos { Autorizado = false, ListaErros = new List<Erro> { new Erro { Descricao = "DataHoraRetornoSucesso não informado" } } }; }
            if (string.IsNullOrEmpty(AutorizacaoDaNF.ProtocoloRetorno)) { return new RetEventos { Autorizado = false, ListaErros = new List<Erro> { new Erro { Descricao = "ProtocoloRetorno não informado" } } }; }

            // The certificate is checked after the input, unlike the other public methods.
            if (!cert.CertificadoExiste(_config)) { return new RetEventos { Autorizado = false, ListaErros = new List<Erro> { new Erro { Descricao = "Certificado não encontrado" } } }; }
            RetEventos ret = NFe.MontarXMLDistribuicao(nf, AutorizacaoDaNF);
            if (ret.Autorizado & GravarNaPasta) { GravarXMLAutorizado(ret.XMLRetornoSucesso.OuterXml, ret.ChaveAcesso, Convert.ToDateTime(ret.DataHoraEmissao), ret.CodigoEvento, ret.SequenciaEvento); }
            if (ret.Denegada & GravarNaPasta) { GravarXMLDenegado(ret.XMLRetornoSucesso.OuterXml, ret.ChaveAcesso, Convert.ToDateTime(ret.DataHoraEmissao)); }
            return ret;
        }

        /// <summary>
        /// Métodos que verificam o status e só enviam caso necessário.
        /// 
        /// Montar o XML de Distribuição de Cancelmanto do XMLAutorizado Cancelamento, já com o protocolo. 
        /// Poderá ser usado em recuperações de Contingência Offline ou caso o retorno não seja vinculado ao XML da NFe (Request)
        /// Opctional GravarNaPasta = Gravar o XML diretamente na Pasta XMLAutorizados
        /// </summary>
        /// <param name="canc"></param>
        /// <param name="AutorizacaoDaNF"></param>
        /// <param name="GravarNaPasta"></param>
        /// <returns></returns>
        public RetEventos MontarXMLDistribuicaoCancelamento(ReqCancelamento canc, RetEventos AutorizacaoDaNF, bool GravarNaPasta = true)
        {

            if (string.IsNullOrEmpty(AutorizacaoDaNF.ChaveAcesso)) { return new RetEventos { Autorizado = false, ListaErros = new List<Erro> { new Erro { Descricao = "Chave de Acesso não Informado" } } }; }
            if (string.IsNullOrEmpty(AutorizacaoDaNF.CodigoSucesso)) { return new RetEventos { Autorizado = false, ListaErros = new List<Erro> { new Erro { Descricao = "CódigoSucesso não informado" } } }; }
            if (!AutorizacaoDaNF.DataHoraRetornoSucesso.HasValue) { return new RetEventos { Autorizado = false, ListaErros = new List<Erro> { new Erro { Descricao = "DataHoraRetornoSucesso não informado" } } }; }
            if (string.IsNullOrEmpty(AutorizacaoDaNF.ProtocoloRetorno)) { return new RetEventos { Autorizado = false, ListaErros = new List<Erro> { new Erro { Descricao = "ProtocoloRetorno não informado" } } }; }

            if (!cert.CertificadoExiste(_config)) { return new RetEventos { Autorizado = false, ListaErros = new List<Erro> { new Erro { Descricao = "Certificado não encontrado" } } }; }
            // A cancellation result is saved through the authorized-file path, so it becomes an
            // event file when CodigoEvento is set.
            RetEventos ret = NFe.MontarXMLDistribuicaoCancelamento(canc, AutorizacaoDaNF);
            if (ret.Autorizado & GravarNaPasta) { GravarXMLAutorizado(ret.XMLRetornoSucesso.OuterXml, ret.ChaveAcesso, Convert.ToDateTime(ret.DataHoraEmissao), ret.CodigoEvento, ret.SequenciaEvento); }
            if (ret.Denegada & GravarNaPasta) { GravarXMLDenegado(ret.XMLRetornoSucesso.OuterXml, ret.ChaveAcesso, Convert.ToDateTime(ret.DataHoraEmissao)); }
            return ret;
        }


        /// <summary>
        /// Métodos que verificam o status e só enviam caso necessário.
        /// 
        /// Montar o XML de Distribuição de Inutilização do XMLAutorizado Inutilização de Faixa, já com o protocolo. 
        /// Poderá ser usado em recuperações de Contingência Offline ou caso o retorno não seja vinculado ao XML da NFe (Request)
        /// Opctional GravarNaPasta = Gravar o XML diretamente na Pasta XMLAutorizados
        /// </summary>
        /// <param name="Inutilizar"></param>
        /// <param name="AutorizacaoDaNF"></param>
        /// <param name="GravarNaPasta"></param>
        /// <returns></returns>
        public RetEventos MontarXMLDistribuicaoInutilizacao(ReqInutilizarFaixa Inutilizar, RetEventos AutorizacaoDaNF, bool GravarNaPasta = true)
        {

            if (string.IsNullOrEmpty(AutorizacaoDaNF.ChaveAcesso)) { return new RetEventos { Autorizado = false, ListaErros = new List<Erro> { new Erro { Descricao = "Chave de Acesso não Informado" } } }; }
            if (string.IsNullOrEmpty(AutorizacaoDaNF.CodigoSucesso)) { return new RetEventos { Autorizado = false, ListaErros = new List<Erro> { new Erro { Descricao = "CódigoSucesso não informado" } } }; }
            if (!AutorizacaoDaNF.DataHoraRetornoSucesso.HasValue) { return new RetEventos { Autorizado = false, ListaErros = new List<Erro> { new Erro { Descricao = "DataHoraRetornoSucesso não informado" } } }; }
            if (string.IsNullOrEmpty(AutorizacaoDaNF.ProtocoloRetorno)) { return new RetEventos { Autorizado = false, ListaErros = new List<Erro> { new Erro { Descricao = "ProtocoloRetorno não informado" } } }; }

            if (!cert.CertificadoExiste(_config)) { return new RetEventos { Autorizado = false, ListaErros = new List<Erro> { new Erro { Descricao = "Certificado não encontrado" } } }; }
            RetEventos ret = NFe.MontarXMLDistribuicaoInutilizacao(Inutilizar, AutorizacaoDaNF);
            // Unlike the other Montar methods, nothing is written for a denied result; voidings
            // are saved only when authorized.
            if (ret.Autorizado & GravarNaPasta) { GravarXMLInutilizado(ret.XMLRetornoSucesso.OuterXml, ((int)_docFiscal).ToString(), Inutilizar.Serie, Inutilizar.NumeroInicial, Inutilizar.NumeroFinal, Convert.ToDateTime(ret.DataHoraRetornoSucesso), ret.ChaveAcesso); }
            return ret;
        }
        #endregion

        #region Gerar XMLs Avulsos que são usados na Contingência Offline, para mais detalhes consultar o Manual de Instruções NFe

        /// <summary>
        /// Gera o XMLAutorizado com o Cabeçalho e com o Protocolo de Recebemento, poderá ser utilizado na recuperação da Contingência OffLine.
        /// </summary>
        /// <param name="nf"></param>
        /// <param name="PastaSalvamento"></param>
        /// <returns></returns>
        public RetXMLAvulso GerarXMLAvulso(ReqNotaFiscal nf, string PastaSalvamento = null)
        {
            // The returned XMLRequisicao is the signed note, ready for later transmission after
            // contingency.
            if (!cert.CertificadoExiste(_config)) { return new RetXMLAvulso { ListaErros = new List<Erro> { new Erro { Descricao = "Certificado não encontrado" } } }; }
            RetXMLAvulso ret = NFe.GerarXMLAvulso(nf);
            // A file is written only when a folder is given. It is named "<key>-nfe".
            if (!string.IsNullOrEmpty(PastaSalvamento)) { XmlController.CreateXmlFile(ret.XMLRequisicao.OuterXml, PastaSalvamento, ret.ChaveAcesso + "-nfe", true); }
            return ret;
        }

        /// <summary>
        /// Método que gera o Request da NF.
        /// </summary>
        /// <param name="nf"></param>
        /// <param name="Sincrono"></param>
        /// <param name="PastaSalvamento"></param>
        /// <param name="OmitirCabecalhoXML"></param>
        /// <returns></returns>
        public RetXMLAvulso GerarXMLAvulsoEnvio(ReqNotaFiscal nf, bool Sincrono, string PastaSalvamento = null, bool OmitirCabecalhoXML = false)
        {
            if (!cert.CertificadoExiste(_config)) { return new RetXMLAvulso { ListaErros = new List<Erro> { new Erro { Descricao = "Certificado não encontrado" } } }; }
            // Sincrono and OmitirCabecalhoXML only shape the request; nothing is sent.
            RetXMLAvulso ret = NFe.GerarXMLAvulsoEnvio(nf, Sincrono, OmitirCabecalhoXML);
            if (!string.IsNullOrEmpty(PastaSalvamento)) { XmlController.CreateXmlFile(ret.XMLRequisicao.OuterXml, PastaSalvamento, ret.ChaveAcesso + "-reqnfe", true); }
            return ret;
        }

        /// <summary>
        /// Método que gera XML Avulso do Pedido de Cancelamento.
        /// </summary>
        /// <param name="Cancelar"></param>
        /// <param name="PastaSalvamento"></param>
        /// <param name="OmitirCabecalhoXML"></param>
        /// <returns></returns>
        public RetXMLAvulso GerarXMLAvulsoCancelamento(ReqCancelamento Cancelar, string PastaSalvamento = null, bool OmitirCabecalhoXML = false)
        {
            if (!cert.CertificadoExiste(_config)) { return new RetXMLAvulso { ListaErros = new List<Erro> { new Erro { Descricao = "Certificado não encontrado" } } }; }
            RetXMLAvulso ret = NFe.GerarXMLAvulsoCancelamento(Cancelar, OmitirCabecalhoXML);
            if (!string.IsNullOrEmpty(PastaSalvamento)) { XmlController.CreateXmlFile(ret.XMLRequisicao.OuterXml, PastaSalvamento, ret.ChaveAcesso + "-cannfe", true); }
            return ret;
        }

        /// <summary>
        /// Método que gera o XML Avulso da Inutilização de Faixa.
        /// </summary>
        /// <param name="Inutilizar"></param>
        /// <param name="PastaSalvamento"></param>
        /// <param name="OmitirCabecalhoXML"></param>
        /// <returns></returns>
        public RetXMLAvulso GerarXMLAvulsoInutilizacao(ReqInutilizarFaixa Inutilizar, string PastaSalvamento = null, bool OmitirCabecalhoXML = false)
        {
            if (!cert.CertificadoExiste(_config)) { return new RetXMLAvulso { ListaErros = new List<Erro> { new Erro { Descricao = "Certificado não encontrado" } } }; }
            RetXMLAvulso ret = NFe.GerarXMLAvulsoInutilizacao(Inutilizar, OmitirCabecalhoXML);
            if (!string.IsNullOrEmpty(PastaSalvamento)) { XmlController.CreateXmlFile(ret.XMLRequisicao.OuterXml, PastaSalvamento, ret.ChaveAcesso + "-cannfe", true); }
            return ret;
        }
        #endregion

        #region Recuperar XMLs na Nuvem

        /// <summary>
        /// Método que envia o XML para a Nuvem, usa o Métodos da biblioteca XmlAzureBackup.dll
        /// </summary>
        /// <param name="LocalArquivo"></param>
        private void EnviarArquivoNuvem(string LocalArquivo) 
        {
            // The 100 ms pause comes before the upload thread starts, right after the file was
            // created.
            System.Threading.Thread.Sleep(100);
            XmlAzureBackup.XmlAzureBackup bkp = new XmlAzureBackup.XmlAzureBackup(System.Windows.Forms.Application.StartupPath);
            // The upload runs on its own thread and is not awaited. Its failures never reach the
            // caller, and the file may still be uploading when the method returns.
            var t = new Thread(() => bkp.EnviarArquivo(LocalArquivo, _config.CNPJ, false));
            t.Start();
        }
        
        /// <summary>
        /// Método para recuperar XML da Nuvem Chamando os Métodos da biblioteca XmlAzureBackup.dll
        /// </summary>
        /// <param name="ChaveAcesso"></param>
        /// <returns></returns>
        public RetRecuperarXML RecuperarXMLNuvem(string ChaveAcesso)
        {
            XmlAzureBackup.XmlAzureBackup bkp = new XmlAzureBackup.XmlAzureBackup(System.Windows.Forms.Application.StartupPath);
            // A null result from CapturarArquivo means the key was not found in the cloud copy.
            var ret = bkp.CapturarArquivo(ChaveAcesso);
            if (ret != null)
            {
                RetRecuperarXML Recupera = new RetRecuperarXML();
                Recupera.Sucesso = true;
                Recupera.XMLRetornoSucesso = ret;
                return Recupera;
            }
            return new RetRecuperarXML { Sucesso = false, ListaErros = new List<Erro> { new Erro { Descricao = "XML não encontrado" } } };
        }
        #endregion

        #region Método Testar Destinatário

        /// <summary>
        /// Testar para verificar se o Emitente pode emitir Notas para o Destinatário, recomendado testar para identificar erros antes da emissão da Nota, pois no mesmo 
        /// corresponde as mesmas regras que são usadas na NF (NFe ou NFCe).
        /// 
        /// </summary>
        /// <param name="DadosEmitente"></param>
        /// <param name="DadosDestinatario"></param>
        /// <param name="NumeroNF"></param>
        /// <param name="SerieNF"></param>
        /// <returns></returns>
        public RetEventos TestarDestinatario(Emitente DadosEmitente, Destinatario DadosDestinatario, uint NumeroNF, ushort SerieNF, string CSC_Token = null, string CSC_Guid = null)
        {
            // Builds a one-item test note. Its only purpose is to see whether the service accepts
            // this issuer and recipient pairing.
            ReqNotaFiscal NFSimulacao = new ReqNotaFiscal();
            NFSimulacao.IndicadorPagamento = enumIndicadorFormaPagamento.IndicadorPagamento0;
            // Número da Nota
            NFSimulacao.NumeroNF = NumeroNF;
            // Série da Nota
            NFSimulacao.Serie = SerieNF;
            // Data da Emissão da NF
            NFSimulacao.DataEmissao = DateTime.Now;
            NFSimulacao.DataSaidaEntrada = DateTime.Now;
            // Natureza da Operação, texto livre
            NFSimulacao.NaturezaOperacao = "VENDA";
            NFSimulacao.IndicaConsumidorFinal = enumIndicaConsumidorFinal.Item1;
            NFSimulacao.TipoOperacao = enumTipoOperacao.Saida;
            NFSimulacao.IndicadorPresencaComprador = enumIndicadorPresencaComprador.Presenca1;
            // The CSC values are set only for NFCe; NFe ignores them.
            if (_docFiscal == enumDocFiscal.NFCe) 
            { 
                NFSimulacao.CSC_Token = CSC_Token;
                NFSimulacao.CSC_Guid = CSC_Guid;
            }


            NFSimulacao.emitente = new Emitente();
            // Dados do Emitente
            NFSimulacao.emitente = DadosEmitente;

            NFSimulacao.destinatario = new Destinatario();
            // Dados do Destinatario
            NFSimulacao.destinatario = DadosDestinatario;

            NFSimulacao.ProdutosOuServicos = new List<Itens>();
            Itens Produto = new Itens();
            Produto.TipoItem_ProdutoOuServico = enumTipoItem.Produto;
            Produto.CodigoProdutoOuServico = "TESTE";
            Produto.cEAN = ""; // Código de Barras
            Produto.DescricaoProdutoOuServico = "PRODUTO TESTE";
            Produto.NCM = "01012100";
            // An NFCe, or a recipient in the issuer's UF, is treated as an in-state sale (CFOP
            // 5102, Destino1). Otherwise the sale is interstate (CFOP 6102, Destino2).
            if (DadosEmitente.UF == DadosDestinatario.UF || _docFiscal == enumDocFiscal.NFCe)
            {
                Produto.CFOP = 5102;
                NFSimulacao.IndicadorLocalDestino = enumLocalDestinoOperacao.Destino1;
            }
            else if (DadosEmitente.UF != DadosDestinatario.UF)
            {
                Produto.CFOP = 6102;
                NFSimulacao.IndicadorLocalDestino = enumLocalDestinoOperacao.Destino2;
            }

            Produto.UnidadeComercial = "UN";
            Produto.QuantidadeComercial = 1;
            Produto.ValorUnitarioComercial = 100; // Valor Unitário de Comercialização
            // 1 × 100 = 100. This total matches the 100 in the payment below, which the automatic
            // totals require.
            Produto.ValorTotalBruto = Produto.QuantidadeComercial * Produto.ValorUnitarioComercial; // Valor total do Item
            Produto.cEANTributavel = "";
            Produto.UnidadeTributavel = Produto.UnidadeComercial;
            Produto.QuantidadeTributavel = Produto.QuantidadeComercial;
            Produto.ValorUnitarioTributavel = Produto.ValorUnitarioComercial;
            Produto.ValorTotalTributos = 18;

            Produto.ICMS = new ImpostosICMS();
            Produto.ICMS.Origem = enumImpostosICMSOrigem.Origem0;
            Produto.ICMS.CST_CSOSN = enumImpostosICMSCST_CSOSN.Trib40;

            Produto.PIS = new ImpostosPIS();
            Produto.PIS.CST = enumImpostosPISCOFINS.Trib49;
            Produto.COFINS = new ImpostosCOFINS();
            Produto.COFINS.CST = enumImpostosPISCOFINS.Trib49;

            NFSimulacao.ProdutosOuServicos.Add(Produto);
            NFSimulacao.TotaisCalcularAutomaticamente = true;

            NFSimulacao.FormaPagamento = new List<FormasPagamento>();
            // Tipo do Pagamento de Acordo com Tabela do SEFAZ
            NFSimulacao.FormaPagamento.Add(new FormasPagamento { FormaPagamento = enumFormaPagamento.Item1, ValorPagamento = 100 });
            
            NFSimulacao.Transp = new Transporte();
            // NFe uses freight mode Item0, while NFCe uses Item9.
            if (_docFiscal == enumDocFiscal.NFe) { NFSimulacao.Transp.ModalidadeFrete = enumModalidadeFrete.Item0; }
            else { NFSimulacao.Transp.ModalidadeFrete = enumModalidadeFrete.Item9; }

            ConfigGlobais configHomologacao = new ConfigGlobais();
            // The settings are cloned so that switching to homologation does not change the
            // environment of this controller.
            configHomologacao = (ConfigGlobais)_globais.Clone();

            configHomologacao.Ambiente = enumTipoAmbientes.HOMOLOGACAO;

            // The new controller also starts the cloud backup timer for the same CNPJ.
            NFeController nfe = new NFeController(configHomologacao, _docFiscal, _Versao);
            // Sent with EnvioSincrono = false. An accepted test note is saved to disk like a real
            // one.
            return nfe.EnviarNF(NFSimulacao, false);
        }
        #endregion

        #region Método TestarProduto

        /// <summary>
        /// Testar para verificar se o Emitente pode emitir Notas um determinado produto informado, recomendado testar para identificar erros antes da emissão da Nota, pois no mesmo 
        /// corresponde as mesmas regras que são usadas na NF (NFe ou NFCe). 
        /// </summary>
        /// <param name="DadosEmitente"></param>
        /// <param name="DadosProduto"></param>
        /// <param name="NumeroNF"></param>
        /// <param name="SerieNF"></param>
        /// <returns></returns>
        public RetEventos TestarProduto(Emitente DadosEmitente, Itens DadosProduto, uint NumeroNF, ushort SerieNF, string CSC_Token = null, string CSC_Guid = null)
        {
            ReqNotaFiscal NFSimulacao = new ReqNotaFiscal();
            NFSimulacao.IndicadorPagamento = enumIndicadorFormaPagamento.IndicadorPagamento0;
            // Número da Nota
            NFSimulacao.NumeroNF = NumeroNF;
            // Série da Nota
            NFSimulacao.Serie = SerieNF;
            // Data da Emissão da NF
            NFSimulacao.DataEmissao = DateTime.Now;
            NFSimulacao.DataSaidaEntrada = DateTime.Now;
            // Natureza da Operação, texto livre
            NFSimulacao.NaturezaOperacao = "VENDA";
            NFSimulacao.IndicaConsumidorFinal = enumIndicaConsumidorFinal.Item1;
            NFSimulacao.TipoOperacao = enumTipoOperacao.Saida;
            NFSimulacao.IndicadorPresencaComprador = enumIndicadorPresencaComprador.Presenca1;
            if (_docFiscal == enumDocFiscal.NFCe)
            {
                NFSimulacao.CSC_Token = CSC_Token;
                NFSimulacao.CSC_Guid = CSC_Guid;
            }

            NFSimulacao.emitente = new Emitente();
            // Dados do Emitente
            NFSimulacao.emitente = DadosEmitente;

            // NFCe gets no recipient. NFe gets a fixed CPF recipient at the issuer's own address,
            // so the sale stays in-state.
            if (_docFiscal != enumDocFiscal.NFCe)
            {
                NFSimulacao.destinatario = new Destinatario();
                // Dados do Destinatario, sendo opcional na NFCe
                NFSimulacao.destinatario.CPF_CNPJ_IDEstrangeiro = "52998224725";
                NFSimulacao.destinatario.Nome_RazaoSocial = "NOME DO CLIENTE";
                NFSimulacao.destinatario.TipoID = enumDestinatarioIndicadorID.CPF;
                NFSimulacao.destinatario.Logradouro = DadosEmitente.Logradouro;
                NFSimulacao.destinatario.Numero = DadosEmitente.Numero;
                NFSimulacao.destinatario.Bairro = DadosEmitente.Bairro;
                NFSimulacao.destinatario.Cidade = DadosEmitente.Cidade;
                NFSimulacao.destinatario.CodCidadeIBGE = DadosEmitente.CodCidadeIBGE;
                NFSimulacao.destinatario.UF = DadosEmitente.UF;
                NFSimulacao.destinatario.IndicadorInscricaoEstadual = enumIndicadorIEDest.Indicador9;
            }
            NFSimulacao.ProdutosOuServicos = new List<Itens>();
            // The caller's item is used as it stands, so its CFOP and taxes are what get tested.
            NFSimulacao.ProdutosOuServicos.Add(DadosProduto);
            NFSimulacao.TotaisCalcularAutomaticamente = true;

            NFSimulacao.FormaPagamento = new List<FormasPagamento>();
            // Tipo do Pagamento de Acordo com Tabela do SEFAZ
            NFSimulacao.FormaPagamento.Add(new FormasPagamento { FormaPagamento = enumFormaPagamento.Item1, ValorPagamento = NFSimulacao.ProdutosOuServicos.Sum(s => s.ValorTotalBruto) });

            NFSimulacao.Transp = new Transporte();
            if (_docFiscal == enumDocFiscal.NFe) { NFSimulacao.Transp.ModalidadeFrete = enumModalidadeFrete.Item0; }
            else { NFSimulacao.Transp.ModalidadeFrete = enumModalidadeFrete.Item9; }

            ConfigGlobais configHomologacao = new ConfigGlobais();
            configHomologacao = (ConfigGlobais)_globais.Clone();

            configHomologacao.Ambiente = enumTipoAmbientes.HOMOLOGACAO;

            NFeController nfe = new NFeController(configHomologacao, _docFiscal, _Versao);
            return nfe.EnviarNF(NFSimulacao, false);
        }
        #endregion

        #region Métodos de Uso Interno

        /// <summary>
        /// Desconsiderar
        /// </summary>
        public static void AtualizarUrlsNFCe()
        {
            NFeManager.API.Controllers.NFeController.AtualizarUrlsNFCe();
        }

        /// <summary>
        /// Cria o retorno de WebException
        /// </summary>
        /// <param name="ex"></param>
        /// <returns></returns>
        private RetEventos CreateException(WebException ex)
        {
            // Shared by the RetEventos methods, with the same TimeOut versus ErroHttp split as
            // ConsultarStatusServico.
            var StatusCode = "0";
            HttpWebResponse resposta = null;
            try { resposta = (HttpWebResponse)ex.Response; } catch (Exception) { }
            if (resposta != null) { StatusCode = ((int)resposta.StatusCode).ToString(); };

            if (ex.Status == WebExceptionStatus.Timeout || ex.Status == WebExceptionStatus.NameResolutionFailure || ex.Status == WebExceptionStatus.ConnectFailure)
            {
                return new RetEventos { Autorizado = false, TimeOut = true, ListaErros = new List<Erro> { new Erro { Codigo = ex.Status.ToString(), Descricao = ex.Message, Ex = ex } } };
            }
            else
            {
                return new RetEventos { Autorizado = false, ErroHttp = true, ListaErros = new List<Erro> { new Erro { Codigo = StatusCode, Descricao = ex.Message, Ex = ex } } };
            }
        }

        /// <summary>
        /// Cria o retorno da Exception de CryptographicException
        /// </summary>
        /// <param name="ex"></param>
        /// <returns></returns>
        private RetEventos CreateException(CryptographicException ex)
        {
            // Recognized by text in the exception message, so this only matches when Windows
            // reports the error in Portuguese. Otherwise the raw message is passed on.
            if (ex.Message.Contains("O cartão inteligente foi removido") || ex.Message.Contains("O conjunto de chaves não está definido"))
            {
                return new RetEventos { Autorizado = false, ListaErros = new List<Erro> { new Erro { Descricao = "O certificado devera ser reiniciado. Retire o certificado. Aguarde o LED terminar de piscar. Recoloque o certificado e informe o PIN novamente.", Ex = ex } } };
            }
            else
            {
                return new RetEventos { Autorizado = false, ListaErros = new List<Erro> { new Erro { Descricao = ex.Message, Ex = ex } } };
            }
        }

        /// <summary>
        /// Cria o retorno generico de Exception
        /// </summary>
        /// <param name="ex"></param>
        /// <returns></returns>
        private RetEventos CreateException(Exception ex)
        {
            // "9999" is the code given to every unexpected exception, so callers can tell it apart
            // from service codes.
            return new RetEventos { Autorizado = false, ListaErros = new List<Erro> { new Erro { Codigo = "9999", Descricao = ex.Message, Ex = ex } } };
        }
        #endregion Métodos de Uso Interno
        #endregion

    }
}
