/*
 * Exchanges requests with an external integrator through folders of XML files. Each public method
 * takes an identifier from the clock and builds an Integrador request that names a component
 * ("MF-e" or "VFP-e"), a method and its parameters. It serializes the request with
 * XMLController.CreateXML and writes it into the input folder. The same call then blocks, polling
 * the output folder until a response file with a matching Identificador appears or 15 seconds
 * pass. The only shared state is the two folder paths from the SATReq given to the constructor;
 * the constructor creates them and their Backup and Erro subfolders, which the later write and
 * read steps move files into. The MF-e methods return just the response's Retorno string, while
 * the VFP-e ones return the whole Resposta.
 */
using SAT.Api.Models.MFE;
using System.Xml;
using System.Text;
using System.Threading;
using System;
using System.IO;
using SAT.Api.Models;
using System.Collections.Generic;
using SAT.Api.Views;

namespace SAT.Api.Controller.MFE
{
    /// <summary>
    /// Holds no state besides the two folder paths, so separate instances over the same folders
    /// scan the same output directory; responses are told apart only by their identifier.
    /// </summary>
    internal class MFEController
    {
        /// <summary>
        /// Seconds that CapturarRespostaXML waits for a matching response before it deletes the
        /// request file and throws TimeoutException.
        /// </summary>
        private const double SEGUNDOSTIMEOUT = 15.0;

        /// <summary>
        /// Subfolder created under both the input and the output folder; request copies go into the
        /// input one, and matched responses are moved into the output one.
        /// </summary>
        private const string PASTA_BACKUP = "Backup";
        /// <summary>
        /// Created only under the output Backup folder; LerXMLResposta moves responses whose
        /// Identificador is "1" into it.
        /// </summary>
        private const string PASTA_BACKUP_Erro = "Erro";

        /// <summary>
        /// Folder the request files are written to; set once in the constructor from
        /// SATReq.MFeInputXML.
        /// </summary>
        private string _PastaInput { get; set; }
        /// <summary>
        /// Folder scanned for response files; set once in the constructor from SATReq.MFeOutputXML.
        /// </summary>
        private string _PastaOutput { get; set; }

        /// <summary>
        /// Both paths are copied before CriaPastasSeNaoExiste runs, since that method builds every
        /// folder from them; a null SATReq throws here.
        /// </summary>
        public MFEController(SATReq Configuracoes)
        {
            this._PastaInput = Configuracoes.MFeInputXML;
            this._PastaOutput = Configuracoes.MFeOutputXML;

            // Folder creation failures are swallowed inside, so a bad path only shows up later, as
            // an exception from the first write or scan.
            this.CriaPastasSeNaoExiste();

            // Every construction blocks the calling thread for 300 ms after the folders are made.
            Thread.Sleep(300);
        }

        #region QrCode

        /// <summary>
        /// Runs the sequence that every public method shares: an identifier from the clock, a
        /// request XML carrying it, the write into the input folder, then a blocking wait for the
        /// response with the same identifier. Only Retorno is returned. The wait also ends on a
        /// non-empty IdPagamento or IdFila, so Retorno can come back empty.
        /// </summary>
        public string AssociarAssinatura(int NumeroSessao, string CodigoAtivacao, string CNPJs, string AssinaturaCNPJs)
        {
            // The format yields 18 digits, year through ten-thousandths of a second, so two
            // requests made at the same clock reading get the same identifier and the same file
            // names.
            string IdentificadorUnico = DateTime.Now.ToString("yyyyMMddHHmmssffff");
            string XMLGerado = this.AssociarAssinaturaGerarXML(IdentificadorUnico, NumeroSessao, CodigoAtivacao, CNPJs, AssinaturaCNPJs);

            // Gravar o XML na pasta de integração - Integrador SAT-CF-e
            this.GravaXMLRequisicao(XMLGerado, IdentificadorUnico);

            return this.CapturarRespostaXML(IdentificadorUnico).Retorno;
        }

        /// <summary>
        /// Parameters are serialized in the order they are added. NumeroSessao goes as its decimal
        /// text, and the strings are passed as given, with no check for null or empty.
        /// </summary>
        private string AssociarAssinaturaGerarXML(string IdentificadorUnico, int NumeroSessao, string CodigoAtivacao, string CNPJs, string AssinaturaCNPJs)
        {
            List<Parametro> Parametros = new List<Parametro>();
            Parametros.Add(new Parametro { Nome = "numeroSessao", Valor = NumeroSessao.ToString() });
            Parametros.Add(new Parametro { Nome = "codigoDeAtivacao", Valor = CodigoAtivacao });
            Parametros.Add(new Parametro { Nome = "cnpjValue", Valor = CNPJs });
            Parametros.Add(new Parametro { Nome = "assinaturaCNPJs", Valor = AssinaturaCNPJs });

            Metodo Metodo = new Metodo();
            Metodo.Nome = "AssociarAssinatura";
            Metodo.Parametros = new Parametros() { Parametro = Parametros };
            Componente Componente = new Componente();
            Componente.Nome = "MF-e";
            Componente.Metodo = Metodo;
            Identificador identificador = new Identificador() { Valor = IdentificadorUnico };

            // The request carries no Resposta; LerXMLResposta parses response files into this same
            // Integrador type and reads their Resposta.
            return XMLController.CreateXML(new Integrador { Identificador = identificador, Componente = Componente });
        }

        #endregion

        #region ConsultaMFe

        /// <summary>
        /// Same write-and-wait sequence as AssociarAssinatura, but with a single parameter, so no
        /// activation code is sent.
        /// </summary>
        public string ConsultarSAT(int NumeroSessao)
        {
            string IdentificadorUnico = DateTime.Now.ToString("yyyyMMddHHmmssffff");
            string XMLGerado = this.ConsultarSATGerarXML(IdentificadorUnico, NumeroSessao);

            // Gravar o XML na pasta de integração - Integrador SAT-CF-e
            this.GravaXMLRequisicao(XMLGerado, IdentificadorUnico);

            return this.CapturarRespostaXML(IdentificadorUnico).Retorno;
        }

        /// <summary>
        /// Builds the smallest request of the MF-e set: the session number is its only parameter.
        /// </summary>
        private string ConsultarSATGerarXML(string IdentificadorUnico, int NumeroSessao)
        {
            List<Parametro> Parametros = new List<Parametro>();
            Parametros.Add(new Parametro { Nome = "numeroSessao", Valor = NumeroSessao.ToString() });

            Metodo Metodo = new Metodo();
            Metodo.Nome = "ConsultarSAT";
            Metodo.Parametros = new Parametros() { Parametro = Parametros };
            Componente Componente = new Componente();
            Componente.Nome = "MF-e";
            Componente.Metodo = Metodo;
            Identificador identificador = new Identificador() { Valor = IdentificadorUnico };

            return XMLController.CreateXML(new Integrador { Identificador = identificador, Componente = Componente });
        }

        /// <summary>
        /// Sends the session number and activation code, then returns the Retorno of the matching
        /// response.
        /// </summary>
        public string AtualizarSoftwareMFE(int NumeroSessao, string CodigoAtivacao)
        {
            string IdentificadorUnico = DateTime.Now.ToString("yyyyMMddHHmmssffff");
            string XMLGerado = this.AtualizarSoftwareMFEGerarXML(IdentificadorUnico, NumeroSessao, CodigoAtivacao);

            // Gravar o XML na pasta de integração - Integrador SAT-CF-e
            this.GravaXMLRequisicao(XMLGerado, IdentificadorUnico);

            return this.CapturarRespostaXML(IdentificadorUnico).Retorno;
        }

        /// <summary>
        /// CodigoAtivacao.ToString() is called on a string, so a null code throws
        /// NullReferenceException while the request is built, before anything is written. The same
        /// holds in the BloquearMFe, DesbloquearMFe, ExtrairLogs and ConsultarStatusOperacional
        /// builders.
        /// </summary>
        private string AtualizarSoftwareMFEGerarXML(string IdentificadorUnico, int NumeroSessao, string CodigoAtivacao)
        {
            List<Parametro> Parametros = new List<Parametro>();
            Parametros.Add(new Parametro { Nome = "numeroSessao", Valor = NumeroSessao.ToString() });
            Parametros.Add(new Parametro { Nome = "codigoDeAtivacao", Valor = CodigoAtivacao.ToString() });

            Metodo Metodo = new Metodo();
            // The method name ends in a lowercase "e", unlike the public method's name; the string
            // is sent exactly as written.
            Metodo.Nome = "AtualizarSoftwareMFe";
            Metodo.Parametros = new Parametros() { Parametro = Parametros };
            Componente Componente = new Componente();
            Componente.Nome = "MF-e";
            Componente.Metodo = Metodo;
            Identificador identificador = new Identificador() { Valor = IdentificadorUnico };

            return XMLController.CreateXML(new Integrador { Identificador = identificador, Componente = Componente });
        }

        /// <summary>
        /// Same two parameters and flow as AtualizarSoftwareMFE; only the method name in the
        /// request differs.
        /// </summary>
        public string BloquearMFe(int NumeroSessao, string CodigoAtivacao)
        {
            string IdentificadorUnico = DateTime.Now.ToString("yyyyMMddHHmmssffff");
            string XMLGerado = this.BloquearMFeGerarXML(IdentificadorUnico, NumeroSessao, CodigoAtivacao);

            // Gravar o XML na pasta de integração - Integrador SAT-CF-e
            this.GravaXMLRequisicao(XMLGerado, IdentificadorUnico);

            return this.CapturarRespostaXML(IdentificadorUnico).Retorno;
        }

        private string BloquearMFeGerarXML(string IdentificadorUnico, int NumeroSessao, string CodigoAtivacao)
        {
            List<Parametro> Parametros = new List<Parametro>();
            Parametros.Add(new Parametro { Nome = "numeroSessao", Valor = NumeroSessao.ToString() });
            Parametros.Add(new Parametro { Nome = "codigoDeAtivacao", Valor = CodigoAtivacao.ToString() });

            Metodo Metodo = new Metodo();
            Metodo.Nome = "BloquearMFe";
            Metodo.Parametros = new Parametros() { Parametro = Parametros };
            Componente Componente = new Componente();
            Componente.Nome = "MF-e";
            Componente.Metodo = Metodo;
            Identificador identificador = new Identificador() { Valor = IdentificadorUnico };

            return XMLController.CreateXML(new Integrador { Identificador = identificador, Componente = Componente });
        }

        /// <summary>
        /// Same two parameters and flow as BloquearMFe, with "DesbloquearMFe" as the method name.
        /// </summary>
        public string DesbloquearMFe(int NumeroSessao, string CodigoAtivacao)
        {
            string IdentificadorUnico = DateTime.Now.ToString("yyyyMMddHHmmssffff");
            string XMLGerado = this.DesbloquearMFeGerarXML(IdentificadorUnico, NumeroSessao, CodigoAtivacao);

            // Gravar o XML na pasta de integração - Integrador SAT-CF-e
            this.GravaXMLRequisicao(XMLGerado, IdentificadorUnico);

            return this.CapturarRespostaXML(IdentificadorUnico).Retorno;
        }

        private string DesbloquearMFeGerarXML(string IdentificadorUnico, int NumeroSessao, string CodigoAtivacao)
        {
            List<Parametro> Parametros = new List<Parametro>();
            Parametros.Add(new Parametro { Nome = "numeroSessao", Valor = NumeroSessao.ToString() });
            Parametros.Add(new Parametro { Nome = "codigoDeAtivacao", Valor = CodigoAtivacao.ToString() });

            Metodo Metodo = new Metodo();
            Metodo.Nome = "DesbloquearMFe";
            Metodo.Parametros = new Parametros() { Parametro = Parametros };
            Componente Componente = new Componente();
            Componente.Nome = "MF-e";
            Componente.Metodo = Metodo;
            Identificador identificador = new Identificador() { Valor = IdentificadorUnico };

            return XMLController.CreateXML(new Integrador { Identificador = identificador, Componente = Componente });
        }

        /// <summary>
        /// Same two parameters and flow as BloquearMFe, with "ExtrairLogs" as the method name.
        /// </summary>
        public string ExtrairLogs(int NumeroSessao, string CodigoAtivacao)
        {
            string IdentificadorUnico = DateTime.Now.ToString("yyyyMMddHHmmssffff");
            string XMLGerado = this.ExtrairLogsGerarXML(IdentificadorUnico, NumeroSessao, CodigoAtivacao);

            // Gravar o XML na pasta de integração - Integrador SAT-CF-e
            this.GravaXMLRequisicao(XMLGerado, IdentificadorUnico);

            return this.CapturarRespostaXML(IdentificadorUnico).Retorno;
        }

        private string ExtrairLogsGerarXML(string IdentificadorUnico, int NumeroSessao, string CodigoAtivacao)
        {
            List<Parametro> Parametros = new List<Parametro>();
            Parametros.Add(new Parametro { Nome = "numeroSessao", Valor = NumeroSessao.ToString() });
            Parametros.Add(new Parametro { Nome = "codigoDeAtivacao", Valor = CodigoAtivacao.ToString() });

            Metodo Metodo = new Metodo();
            Metodo.Nome = "ExtrairLogs";
            Metodo.Parametros = new Parametros() { Parametro = Parametros };
            Componente Componente = new Componente();
            Componente.Nome = "MF-e";
            Componente.Metodo = Metodo;
            Identificador identificador = new Identificador() { Valor = IdentificadorUnico };

            return XMLController.CreateXML(new Integrador { Identificador = identificador, Componente = Componente });
        }

        /// <summary>
        /// Same two parameters and flow as BloquearMFe, with "ConsultarStatusOperacional" as the
        /// method name.
        /// </summary>
        public string ConsultarStatusOperacional(int NumeroSessao, string CodigoAtivacao)
        {
            string IdentificadorUnico = DateTime.Now.ToString("yyyyMMddHHmmssffff");
            string XMLGerado = this.ConsultarStatusOperacionalGerarXML(IdentificadorUnico, NumeroSessao, CodigoAtivacao);

            // Gravar o XML na pasta de integração - Integrador SAT-CF-e
            this.GravaXMLRequisicao(XMLGerado, IdentificadorUnico);

            return this.CapturarRespostaXML(IdentificadorUnico).Retorno;
        }

        private string ConsultarStatusOperacionalGerarXML(string IdentificadorUnico, int NumeroSessao, string CodigoAtivacao)
        {
            List<Parametro> Parametros = new List<Parametro>();
            Parametros.Add(new Parametro { Nome = "numeroSessao", Valor = NumeroSessao.ToString() });
            Parametros.Add(new Parametro { Nome = "codigoDeAtivacao", Valor = CodigoAtivacao.ToString() });

            Metodo Metodo = new Metodo();
            Metodo.Nome = "ConsultarStatusOperacional";
            Metodo.Parametros = new Parametros() { Parametro = Parametros };
            Componente Componente = new Componente();
            Componente.Nome = "MF-e";
            Componente.Metodo = Metodo;
            Identificador identificador = new Identificador() { Valor = IdentificadorUnico };

            return XMLController.CreateXML(new Integrador { Identificador = identificador, Componente = Componente });
        }
        #endregion

        #region MFe

        /// <summary>
        /// Passes DadosVenda as plain parameter text, without the CDATA wrapping that TesteFimAFim
        /// and CancelarUltimaVenda add.
        /// </summary>
        public string EnviarDadosVenda(int NumeroSessao, string CodigoAtivacao, string DadosVenda)
        {
            string IdentificadorUnico = DateTime.Now.ToString("yyyyMMddHHmmssffff");
            string XMLGerado = this.EnviarDadosVendaGerarXML(IdentificadorUnico, NumeroSessao, CodigoAtivacao, DadosVenda);

            // Gravar o XML na pasta de integração - Integrador SAT-CF-e
            this.GravaXMLRequisicao(XMLGerado, IdentificadorUnico);

            return this.CapturarRespostaXML(IdentificadorUnico).Retorno;
        }

        private string EnviarDadosVendaGerarXML(string IdentificadorUnico, int NumeroSessao, string CodigoAtivacao, string DadosVenda)
        {
            List<Parametro> Parametros = new List<Parametro>();
            Parametros.Add(new Parametro { Nome = "numeroSessao", Valor = NumeroSessao.ToString() });
            Parametros.Add(new Parametro { Nome = "codigoDeAtivacao", Valor = CodigoAtivacao });
            Parametros.Add(new Parametro { Nome = "dadosVenda", Valor = DadosVenda });

            Metodo Metodo = new Metodo();
            Metodo.Nome = "EnviarDadosVenda";
            Metodo.Parametros = new Parametros() { Parametro = Parametros };
            Componente Componente = new Componente();
            Componente.Nome = "MF-e";
            Componente.Metodo = Metodo;
            Identificador identificador = new Identificador() { Valor = IdentificadorUnico };

            return XMLController.CreateXML(new Integrador { Identificador = identificador, Componente = Componente });
        }

        /// <summary>
        /// Takes the same inputs as EnviarDadosVenda but sends the sale data wrapped in CDATA
        /// markers, under the method name "TesteFimAFim".
        /// </summary>
        public string TesteFimAFim(int NumeroSessao, string CodigoAtivacao, string DadosVenda)
        {
            string IdentificadorUnico = DateTime.Now.ToString("yyyyMMddHHmmssffff");
            string XMLGerado = this.TesteFimAFimGerarXML(IdentificadorUnico, NumeroSessao, CodigoAtivacao, DadosVenda);

            // Gravar o XML na pasta de integração - Integrador SAT-CF-e
            this.GravaXMLRequisicao(XMLGerado, IdentificadorUnico);

            return this.CapturarRespostaXML(IdentificadorUnico).Retorno;
        }

        private string TesteFimAFimGerarXML(string IdentificadorUnico, int NumeroSessao, string CodigoAtivacao, string DadosVenda)
        {
            List<Parametro> Parametros = new List<Parametro>();
            Parametros.Add(new Parametro { Nome = "numeroSessao", Valor = NumeroSessao.ToString() });
            Parametros.Add(new Parametro { Nome = "codigoDeAtivacao", Valor = CodigoAtivacao });
            // The CDATA markers become part of the string value handed to CreateXML; for an input
            // of "abc", the value is "<![CDATA[abc]]>".
            Parametros.Add(new Parametro { Nome = "dadosVenda", Valor = "<![CDATA[" + DadosVenda + "]]>" });

            Metodo Metodo = new Metodo();
            Metodo.Nome = "TesteFimAFim";
            Metodo.Parametros = new Parametros() { Parametro = Parametros };
            Componente Componente = new Componente();
            Componente.Nome = "MF-e";
            Componente.Metodo = Metodo;
            Identificador identificador = new Identificador() { Valor = IdentificadorUnico };

            return XMLController.CreateXML(new Integrador { Identificador = identificador, Componente = Componente });
        }

        /// <summary>
        /// Sends ChaveAcesso under the parameter name "chave", together with the cancellation data.
        /// </summary>
        public string CancelarUltimaVenda(int NumeroSessao, string CodigoAtivacao, string ChaveAcesso, string DadosCancelamento)
        {
            string IdentificadorUnico = DateTime.Now.ToString("yyyyMMddHHmmssffff");
            string XMLGerado = this.CancelarUltimaVendaGerarXML(IdentificadorUnico, NumeroSessao, CodigoAtivacao, ChaveAcesso, DadosCancelamento);

            // Gravar o XML na pasta de integração - Integrador SAT-CF-e
            this.GravaXMLRequisicao(XMLGerado, IdentificadorUnico);

            return this.CapturarRespostaXML(IdentificadorUnico).Retorno;
        }

        private string CancelarUltimaVendaGerarXML(string IdentificadorUnico, int NumeroSessao, string CodigoAtivacao, string ChaveAcesso, string DadosCancelamento)
        {
            List<Parametro> Parametros = new List<Parametro>();
            Parametros.Add(new Parametro { Nome = "numeroSessao", Valor = NumeroSessao.ToString() });
            Parametros.Add(new Parametro { Nome = "codigoDeAtivacao", Valor = CodigoAtivacao });
            Parametros.Add(new Parametro { Nome = "chave", Valor = ChaveAcesso });
            // Wrapped in CDATA markers in the same way as dadosVenda in TesteFimAFim.
            Parametros.Add(new Parametro { Nome = "dadosCancelamento", Valor = "<![CDATA[" + DadosCancelamento + "]]>" });

            Metodo Metodo = new Metodo();
            Metodo.Nome = "CancelarUltimaVenda";
            Metodo.Parametros = new Parametros() { Parametro = Parametros };
            Componente Componente = new Componente();
            Componente.Nome = "MF-e";
            Componente.Metodo = Metodo;
            Identificador identificador = new Identificador() { Valor = IdentificadorUnico };

            return XMLController.CreateXML(new Integrador { Identificador = identificador, Componente = Componente });
        }

        #endregion

        #region VFP-e


        /// <summary>
        /// Overwrites Envio.Identificador with a fresh identifier, so the caller's object is
        /// changed and any value it held is lost. Unlike the MF-e methods, this returns the whole
        /// Resposta, and a non-empty IdPagamento or IdFila alone is enough to end the wait.
        /// </summary>
        public Resposta EnviarPagamento(MFEEnviarPagamento Envio)
        {
            string IdentificadorUnico = DateTime.Now.ToString("yyyyMMddHHmmssffff");
            Envio.Identificador = IdentificadorUnico;
            string XMLGerado = this.EnviarPagamentoGerarXML(Envio);

            // Gravar o XML na pasta de integração - Integrador SAT-CF-e
            this.GravaXMLRequisicao(XMLGerado, Envio.Identificador);

            return this.CapturarRespostaXML(Envio.Identificador);
        }

        private string EnviarPagamentoGerarXML(MFEEnviarPagamento Envio)
        {
            #region Construtor
            // Constructor parameters are kept apart from method parameters: chaveAcessoValidador
            // goes into Metodo.Construtor, and every other value goes into Metodo.Parametros.
            List<Parametro> ParametrosPrep = new List<Parametro>();
            ParametrosPrep.Add(new Parametro { Nome = "chaveAcessoValidador", Valor = Envio.ChaveAcessoValidador });
            #endregion

            #region Metodo
            List<Parametro> Parametros = new List<Parametro>();

            Parametros.Add(new Parametro { Nome = "ChaveRequisicao", Valor = Envio.ChaveRequisicao });
            Parametros.Add(new Parametro { Nome = "Estabelecimento", Valor = Envio.Estabelecimento.ToString() });
            Parametros.Add(new Parametro { Nome = "SerialPos", Valor = Envio.SerialPOS });
            Parametros.Add(new Parametro { Nome = "CNPJ", Valor = Envio.CNPJContribuinte });
            Parametros.Add(new Parametro { Nome = "IcmsBase", Valor = Envio.ICMSBase.FormatarDecimal(2, 0) });
            Parametros.Add(new Parametro { Nome = "ValorTotalVenda", Valor = Envio.ValorTotalVenda.FormatarDecimal(2, 0) });

            Parametros.Add(new Parametro { Nome = "HabilitarMultiplosPagamentos", Valor = Envio.HabilitarMultiplosPagamentos.ToString() });
            Parametros.Add(new Parametro { Nome = "HabilitarControleAntiFraude", Valor = Envio.HabilitarControleAntiFraude.ToString() });
            Parametros.Add(new Parametro { Nome = "CodigoMoeda", Valor = Envio.CodigoMoeda });
            Parametros.Add(new Parametro { Nome = "OrigemPagamento", Valor = Envio.OrigemPagamento });

            Parametros.Add(new Parametro { Nome = "EmitirCupomNFCE", Valor = Envio.EmitirCupomNFCE.ToString() });
            #endregion

            Metodo Metodo = new Metodo();
            Metodo.Nome = "EnviarPagamento";
            Metodo.Construtor = new Construtor { Parametros = new Parametros() { Parametro = ParametrosPrep } };
            Metodo.Parametros = new Parametros() { Parametro = Parametros };

            Componente Componente = new Componente();
            // Same builder shape as the MF-e methods, but under the component name "VFP-e", which
            // every method in this region uses.
            Componente.Nome = "VFP-e";
            Componente.Metodo = Metodo;

            Identificador identificador = new Identificador() { Valor = Envio.Identificador };

            return XMLController.CreateXML(new Integrador { Identificador = identificador, Componente = Componente });
        }

        /// <summary>
        /// Same flow as EnviarPagamento; the method parameters are just idFila and the CNPJ.
        /// </summary>
        public Resposta VerificarStatusValidador(MFEVerificarStatusValidador Envio)
        {
            string IdentificadorUnico = DateTime.Now.ToString("yyyyMMddHHmmssffff");
            Envio.Identificador = IdentificadorUnico;
            string XMLGerado = this.VerificarStatusValidadorXML(Envio);

            // Gravar o XML na pasta de integração - Integrador SAT-CF-e
            this.GravaXMLRequisicao(XMLGerado, Envio.Identificador);

            return this.CapturarRespostaXML(Envio.Identificador);
        }

        private string VerificarStatusValidadorXML(MFEVerificarStatusValidador Envio)
        { 
            #region Construtor
            List<Parametro> ParametrosPrep = new List<Parametro>();
            ParametrosPrep.Add(new Parametro { Nome = "chaveAcessoValidador", Valor = Envio.ChaveAcessoValidador });
            #endregion

            #region Metodo
            List<Parametro> Parametros = new List<Parametro>();
            // Parameter names are literal, and their case differs between methods (idFila and cnpj
            // here, IdFila and CNPJ in other builders), so changing the case changes the element
            // the request carries.
            Parametros.Add(new Parametro { Nome = "idFila", Valor = Envio.idFila });
            Parametros.Add(new Parametro { Nome = "cnpj", Valor = Envio.CNPJContribuinte });
            #endregion

            Metodo Metodo = new Metodo();
            Metodo.Nome = "VerificarStatusValidador";
            Metodo.Construtor = new Construtor { Parametros = new Parametros() { Parametro = ParametrosPrep } };
            Metodo.Parametros = new Parametros() { Parametro = Parametros };

            Componente Componente = new Componente();
            Componente.Nome = "VFP-e";
            Componente.Metodo = Metodo;

            Identificador identificador = new Identificador() { Valor = Envio.Identificador };

            return XMLController.CreateXML(new Integrador { Identificador = identificador, Componente = Componente });
        }

        /// <summary>
        /// Sets the identifier first, then checks the four card fields. If any of them is null or
        /// empty, a modal form opened on Envio must close with OK before anything is written. Any
        /// other result throws before a request file exists, so no folder is touched and no timeout
        /// runs.
        /// </summary>
        public Resposta EnviarStatusPagamento(MFEEnviarStatusPagamento Envio)
        {
            string IdentificadorUnico = DateTime.Now.ToString("yyyyMMddHHmmssffff");
            Envio.Identificador = IdentificadorUnico;

            if (string.IsNullOrEmpty(Envio.Bin) || 
                string.IsNullOrEmpty(Envio.DonoCartao) || 
                string.IsNullOrEmpty(Envio.DataExpiracao) || 
                string.IsNullOrEmpty(Envio.UltimosQuatroDigitos))
            {
                // ShowDialog blocks the call until the user closes the form; this time does not
                // count toward the 15-second limit, because the wait has not started yet.
                frmStatusPagamentoCartao NovaTela = new frmStatusPagamentoCartao(Envio);
                NovaTela.ShowDialog();

                if(NovaTela.DialogResult == System.Windows.Forms.DialogResult.OK)
                {
                    // The form's _Envio replaces the caller's object as the source of every
                    // request value, including the Identificador that is read afterwards.
                    Envio = NovaTela._Envio;
                }
                else
                {
                    throw new Exception("Dados do Cartão Não Preenchidos");
                }
            }

            string XMLGerado = this.EnviarStatusPagamentoGerarXML(Envio);

            // Gravar o XML na pasta de integração - Integrador SAT-CF-e
            this.GravaXMLRequisicao(XMLGerado, Envio.Identificador);

            return this.CapturarRespostaXML(Envio.Identificador);
        }

        private string EnviarStatusPagamentoGerarXML(MFEEnviarStatusPagamento Envio)
        {
            #region Construtor
            List<Parametro> ParametrosPrep = new List<Parametro>();
            ParametrosPrep.Add(new Parametro { Nome = "chaveAcessoValidador", Valor = Envio.ChaveAcessoValidador });
            #endregion

            #region Metodo
            List<Parametro> Parametros = new List<Parametro>();
            Parametros.Add(new Parametro { Nome = "CodigoAutorizacao", Valor = Envio.CodigoAutorizacao });
            Parametros.Add(new Parametro { Nome = "Bin", Valor = Envio.Bin });
            Parametros.Add(new Parametro { Nome = "DonoCartao", Valor = Envio.DonoCartao });
            Parametros.Add(new Parametro { Nome = "DataExpiracao", Valor = Envio.DataExpiracao });
            Parametros.Add(new Parametro { Nome = "InstituicaoFinanceira", Valor = Envio.InstituicaoFinanceira });
            Parametros.Add(new Parametro { Nome = "Parcelas", Valor = Envio.Parcelas.ToString() });
            Parametros.Add(new Parametro { Nome = "CodigoPagamento", Valor = Envio.CodigoPagamento });            
            Parametros.Add(new Parametro { Nome = "ValorPagamento", Valor = Envio.ValorPagamento.FormatarDecimal(2, 0) });
            Parametros.Add(new Parametro { Nome = "IdFila", Valor = Envio.idFila});

            // The names written to the file are the literal strings, not the property names; for
            // example, TipoBandeira is sent as "Tipo".
            Parametros.Add(new Parametro { Nome = "Tipo", Valor = Envio.TipoBandeira });
            Parametros.Add(new Parametro { Nome = "UltimosQuatroDigitos", Valor = Envio.UltimosQuatroDigitos});
            #endregion

            Metodo Metodo = new Metodo();
            Metodo.Nome = "EnviarStatusPagamento";
            Metodo.Construtor = new Construtor { Parametros = new Parametros() { Parametro = ParametrosPrep } };
            Metodo.Parametros = new Parametros() { Parametro = Parametros };

            Componente Componente = new Componente();
            Componente.Nome = "VFP-e";
            Componente.Metodo = Metodo;

            Identificador identificador = new Identificador() { Valor = Envio.Identificador };

            return XMLController.CreateXML(new Integrador { Identificador = identificador, Componente = Componente });
        }

        /// <summary>
        /// Same flow as EnviarPagamento; the response is returned whole.
        /// </summary>
        public Resposta RespostaFiscal(MFERespostaFiscal Envio)
        {
            string IdentificadorUnico = DateTime.Now.ToString("yyyyMMddHHmmssffff");
            Envio.Identificador = IdentificadorUnico;
            string XMLGerado = this.RespostaFiscalGerarXML(Envio);

            // Gravar o XML na pasta de integração - Integrador SAT-CF-e
            this.GravaXMLRequisicao(XMLGerado, Envio.Identificador);

            return this.CapturarRespostaXML(Envio.Identificador);
        }

        private string RespostaFiscalGerarXML(MFERespostaFiscal Envio)
        {
            #region Construtor
            List<Parametro> ParametrosPrep = new List<Parametro>();
            ParametrosPrep.Add(new Parametro { Nome = "chaveAcessoValidador", Valor = Envio.ChaveAcessoValidador });
            #endregion

            #region Metodo
            List<Parametro> Parametros = new List<Parametro>();
            Parametros.Add(new Parametro { Nome = "idFila", Valor = Envio.idFila });
            Parametros.Add(new Parametro { Nome = "ChaveAcesso", Valor = Envio.ChaveAcesso });
            Parametros.Add(new Parametro { Nome = "Nsu", Valor = Envio.Nsu });
            // NumeroAprovacao is sent under the name "NumerodeAprovacao".
            Parametros.Add(new Parametro { Nome = "NumerodeAprovacao", Valor = Envio.NumeroAprovacao });
            Parametros.Add(new Parametro { Nome = "Bandeira", Valor = Envio.Bandeira });
            Parametros.Add(new Parametro { Nome = "Adquirente", Valor = Envio.Adquirente });
            Parametros.Add(new Parametro { Nome = "CNPJ", Valor = Envio.CNPJContribuinte });
            Parametros.Add(new Parametro { Nome = "ImpressaoFiscal", Valor = Envio.ImpressaoFiscal});
            Parametros.Add(new Parametro { Nome = "NumeroDocumento", Valor = Envio.NumeroDocumento });
            #endregion

            Metodo Metodo = new Metodo();
            Metodo.Nome = "RespostaFiscal";
            Metodo.Construtor = new Construtor { Parametros = new Parametros() { Parametro = ParametrosPrep } };
            Metodo.Parametros = new Parametros() { Parametro = Parametros };

            Componente Componente = new Componente();
            Componente.Nome = "VFP-e";
            Componente.Metodo = Metodo;

            Identificador identificador = new Identificador() { Valor = Envio.Identificador };

            return XMLController.CreateXML(new Integrador { Identificador = identificador, Componente = Componente });
        }


        #endregion


        #region métodos auxiliares

        /// <summary>
        /// Each folder gets its own try, so a failure on one, such as an invalid or inaccessible
        /// path, does not stop the rest, and every exception is discarded. GravaXMLRequisicao's
        /// File.Copy needs Input/Backup, and LerXMLResposta's moves need Output/Backup and
        /// Output/Backup/Erro, so a folder missing here makes those later steps throw or fail.
        /// </summary>
        private void CriaPastasSeNaoExiste()
        {
            try
            {
                if (!Directory.Exists(this._PastaInput))
                {
                    Directory.CreateDirectory(this._PastaInput);
                }
            }
            catch (Exception)
            {
            }

            try
            {
                if (!Directory.Exists(Path.Combine(this._PastaInput, PASTA_BACKUP)))
                {
                    Directory.CreateDirectory(Path.Combine(this._PastaInput, PASTA_BACKUP));
                }
            }
            catch (Exception)
            {
            }

            try
            {
                if (!Directory.Exists(this._PastaOutput))
                {
                    Directory.CreateDirectory(this._PastaOutput);
                }
            }
            catch (Exception)
            {
            }

            try
            {
                if (!Directory.Exists(Path.Combine(this._PastaOutput, PASTA_BACKUP)))
                {
                    Directory.CreateDirectory(Path.Combine(this._PastaOutput, PASTA_BACKUP));
                }
            }
            catch (Exception)
            {
            }

            try
            {
                if (!Directory.Exists(Path.Combine(this._PastaOutput, PASTA_BACKUP, PASTA_BACKUP_Erro)))
                {
                    Directory.CreateDirectory(Path.Combine(this._PastaOutput, PASTA_BACKUP, PASTA_BACKUP_Erro));
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Writes the request in three steps: the text goes to &lt;id&gt;.tmp in the input folder,
        /// a copy goes to Input/Backup/&lt;id&gt;.xml, and then, after a 350 ms pause, the .tmp is
        /// renamed to &lt;id&gt;.xml. Only the rename produces the .xml name, so the request
        /// appears under that name only after the writer has been closed.
        /// </summary>
        private void GravaXMLRequisicao(string ConteudoArquivo, string Identificador)
        {
            string Arquivo = Identificador + ".tmp";
            string FilePathTMP = Path.Combine(this._PastaInput, Arquivo);
            string FilePathTMPCopia = Path.Combine(this._PastaInput, PASTA_BACKUP, Identificador + ".xml");

            // Opened in append mode with UTF-8; if a .tmp of the same name is left over from an
            // earlier failed call, the new XML is added after its contents.
            StreamWriter TMP = new StreamWriter(FilePathTMP, true, Encoding.GetEncoding("UTF-8"));

            TMP.Write(ConteudoArquivo);
            TMP.Flush();
            TMP.Dispose();
            TMP.Close();

            Console.WriteLine("SAT - Criando Backup do Arquivo XML de Input na pasta 'Backup'");
            // File.Copy without overwrite throws IOException if the backup name already exists, so
            // a repeated identifier stops here and leaves the .tmp behind.
            File.Copy(FilePathTMP, FilePathTMPCopia);

            Arquivo = Identificador + ".xml";
            string FilePath = Path.Combine(this._PastaInput, Arquivo);

            Thread.Sleep(350);

            Console.WriteLine("SAT - Renomeando Arquivo Temporário (.tmp) Input para arquivo XML (.xml)");
            // File.Move also throws if <id>.xml already exists in the input folder.
            File.Move(FilePathTMP, FilePath);
        }

        /// <summary>
        /// Scans every .xml directly inside LocalArquivo and parses each into an Integrador. It
        /// returns the Resposta of the first one whose Identificador equals the one asked for,
        /// after moving that file to Backup under _PastaOutput, whatever LocalArquivo is. Files for
        /// other identifiers stay in place for their own callers, except those carrying the
        /// identifier "1", which go to Backup/Erro.
        /// </summary>
        private Resposta LerXMLResposta(string LocalArquivo, string Identificador)
        {
            DirectoryInfo di = new DirectoryInfo(LocalArquivo);

            foreach (var fi in di.GetFiles("*.xml", SearchOption.TopDirectoryOnly))
            {
                // Skips the file on this pass while another process holds it open, or if it is
                // gone, so a response that is still being written is not parsed half-done.
                if (IsFileLocked(fi))
                {
                    continue;
                }

                string FilePath = fi.FullName;

                XmlDocument Arquivo = new XmlDocument();
                // Load sits inside the try, so a file that is not well-formed XML is skipped.
                // Failures in Load, CreateObject and the moves are ignored, and those leave the
                // file in place.
                try
                {
                    Arquivo.Load(FilePath);

                    // A result that is not an Integrador throws InvalidCastException, which the
                    // catch below also swallows.
                    Integrador XMLModelo = (Integrador)XMLController.CreateObject(Arquivo.OuterXml, new Integrador());

                    // The null check keeps a response without an Identificador element from
                    // throwing, and such files are left untouched.
                    if (XMLModelo.Identificador != null && XMLModelo.Identificador.Valor == Identificador)
                    {
                        fi.MoveTo(Path.Combine(this._PastaOutput, PASTA_BACKUP, fi.Name));

                        // Returned right after the move, so the remaining files are not examined
                        // on this pass.
                        return XMLModelo.Resposta;
                    }
                    else if (XMLModelo.Identificador != null && XMLModelo.Identificador.Valor == "1")
                    {
                        fi.MoveTo(Path.Combine(this._PastaOutput, PASTA_BACKUP, PASTA_BACKUP_Erro, fi.Name));
                    }
                }
                catch (Exception)
                {

                }
            }

            // An empty Resposta: its empty fields tell CapturarRespostaXML that nothing has
            // matched yet.
            return new Resposta();
        }

        /// <summary>
        /// Opens the file for reading with FileShare.None and closes it at once. Any IOException,
        /// including FileNotFoundException for a file removed since the listing, counts as locked.
        /// Other exception types, such as UnauthorizedAccessException, are not caught; since the
        /// call sits before LerXMLResposta's try, they propagate out to the public method's caller.
        /// </summary>
        private bool IsFileLocked(FileInfo file)
        {
            FileStream stream = null;

            try
            {
                stream = file.Open(FileMode.Open, FileAccess.Read, FileShare.None);
            }
            catch (IOException)
            {
                return true;
            }
            finally
            {
                if (stream != null)
                    stream.Close();
            }

            return false;
        }

        /// <summary>
        /// Polls LerXMLResposta back to back, with no pause between scans, until the returned
        /// Resposta has a non-empty Retorno, IdPagamento or IdFila. Each pass rescans the whole
        /// output folder. The 15-second limit is checked at the top of each pass, so a scan that
        /// starts just before the limit still runs to completion. Past the limit, the request's
        /// &lt;id&gt;.xml in the input folder is deleted and TimeoutException is thrown; if that
        /// file is already gone, File.Delete does not throw.
        /// </summary>
        private Resposta CapturarRespostaXML(string Identificador)
        {
            bool RetornoResposta = false;
            // Integrador is used only as a holder for the latest Resposta; nothing else on it is
            // read.
            Integrador Response = new Integrador();
            DateTime inicio = DateTime.Now;

            // The loop continues while no response has been found. The second clause is true only
            // past the limit, and in that case the check inside throws, so the loop ends only
            // through a found response or the exception.
            while (!RetornoResposta || System.DateTime.Now > inicio.AddSeconds(SEGUNDOSTIMEOUT))
            {
                if (System.DateTime.Now > inicio.AddSeconds(SEGUNDOSTIMEOUT))
                {
                    File.Delete(Path.Combine(this._PastaInput, Identificador + ".xml"));
                    throw new TimeoutException("Tempo Excedido, verifique se o Integrador está ativo");
                }

                Response.Resposta = this.LerXMLResposta(this._PastaOutput, Identificador);

                // Any one of the three fields is enough: with Retorno empty and IdFila set to
                // "Q1", the loop ends and the Resposta is returned with an empty Retorno.
                if (!string.IsNullOrEmpty(Response.Resposta.Retorno) || !string.IsNullOrEmpty(Response.Resposta.IdPagamento) | !string.IsNullOrEmpty(Response.Resposta.IdFila))
                {
                    RetornoResposta = true;
                }
            }

            return Response.Resposta;
        }

        #endregion
    }
}
