/*
 * Implements the SATAbstracao operations for an MFE device by delegating to MFEController instead
 * of calling a DLL directly. Every supported method builds a new MFEController from the stored
 * SATReq and generates a session number unless the caller supplies one. It returns the
 * controller's string result unchanged. Activation, network configuration, session lookup and
 * activation-code change all throw. The class carries the Obsolete attribute, so any reference to
 * it is flagged as obsolete at build time.
 */
using System;
using SAT.Api.Controller.MFE;
using SAT.Api.Models;

namespace SAT.Api.Controller.Abstracao
{
    [Obsolete]
    internal class MFEGeral_OLD : SATAbstracao
    {
        private string CodigoAtivacao;
        /// <summary>
        /// Must stay set, because each supported call passes it to a new MFEController constructor.
        /// </summary>
        private SATReq _Configuracoes;

        internal MFEGeral_OLD(SATReq Configuracoes)
        {
            _Configuracoes = Configuracoes;
            CodigoAtivacao = Configuracoes.CodigoDeAtivacao;
            TipoDispositivo = Enum_SAT_TipoSAT.MFE_CE;
        }

        internal override string AssociarAssinatura(string CNPJs, string AssinaturaCNPJs)
        {
            // A controller is created per call and discarded, so no controller state carries from
            // one operation to the next.
            MFEController controller = new MFEController(_Configuracoes);
            return controller.AssociarAssinatura(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, CNPJs, AssinaturaCNPJs);
        }

        internal override string AtivarSAT(int SubComando, string CNPJ, int cUF)
        {
            // Unlike MFEConexaoDireta.AtivarSAT, which reaches the native AtivarMFe, this throws
            // on every call.
            throw new Exception("Não Implementado");
        }

        internal override string AtualizarSoftwareSAT()
        {
            MFEController controller = new MFEController(_Configuracoes);
            return controller.AtualizarSoftwareMFE(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao);
        }

        internal override string BloquearSAT()
        {
            MFEController controller = new MFEController(_Configuracoes);
            return controller.BloquearMFe(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao);
        }

        internal override string CancelarUltimaVenda(string ChaveDeAcesso, string DadosCancelamento)
        {
            MFEController controller = new MFEController(_Configuracoes);
            return controller.CancelarUltimaVenda(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, ChaveDeAcesso, DadosCancelamento);
        }

        internal override string CancelarUltimaVenda(int NumeroSessao, string ChaveDeAcesso, string DadosCancelamento)
        {
            MFEController controller = new MFEController(_Configuracoes);
            // Passes the caller's session number through as is; the overload above generates its
            // own.
            return controller.CancelarUltimaVenda(NumeroSessao, CodigoAtivacao, ChaveDeAcesso, DadosCancelamento);
        }

        internal override string ConfigurarInterfaceDeRede(string DadosConfiguracao)
        {
            throw new Exception("Não Implementado");
        }

        internal override string ConsultarNumeroSessao(int NumeroSessaoConsulta)
        {
            // Throws, so session lookup is unavailable through this implementation, whereas
            // MFEConexaoDireta supports it.
            throw new Exception("Não Implementado");
        }

        internal override string ConsultarSAT()
        {
            MFEController controller = new MFEController(_Configuracoes);
            // No activation code is passed here, unlike the other controller calls.
            return controller.ConsultarSAT(SATUtils.GerarNumeroAleatorio());
        }

        internal override string ConsultarStatusOperacional()
        {
            MFEController controller = new MFEController(_Configuracoes);
            return controller.ConsultarStatusOperacional(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao);
        }

        internal override string DesbloquearSAT()
        {
            MFEController controller = new MFEController(_Configuracoes);
            return controller.DesbloquearMFe(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao);
        }

        internal override string EnviarDadosVenda(string DadosVenda)
        {
            MFEController controller = new MFEController(_Configuracoes);
            return controller.EnviarDadosVenda(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, DadosVenda);
        }

        internal override string EnviarDadosVenda(int NumeroSessao, string DadosVenda)
        {
            MFEController controller = new MFEController(_Configuracoes);
            return controller.EnviarDadosVenda(NumeroSessao, CodigoAtivacao, DadosVenda);
        }

        internal override string ExtrairLogs()
        {
            MFEController controller = new MFEController(_Configuracoes);
            return controller.ExtrairLogs(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao);
        }

        internal override string TesteFimAFim(string DadosVenda)
        {
            MFEController controller = new MFEController(_Configuracoes);
            return controller.TesteFimAFim(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, DadosVenda);
        }

        internal override string TrocarCodigoDeAtivacao(int opcao, string NovoCodigo, string ConfirmarNovoCodigo)
        {
            // Throws a plain Exception carrying only the message, like the other unsupported
            // operations in this class.
            throw new Exception("Não Implementado");
        }
    }
}
