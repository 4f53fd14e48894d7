/*
 * Implements the SATAbstracao operations for an MFE device by calling the native mfe.dll functions
 * in MFE_DLL_ConexaoDireta directly. Each supported method picks a session number and passes it to
 * one native function, along with the activation code captured at construction and the caller's
 * arguments. It then turns the returned pointer into a string with SATUtils.GetStringFromPointer.
 * No field changes after the constructor, so the methods can be called in any order. Network
 * configuration and activation-code change are not supported and throw instead.
 */
using System;
using SAT.Api.Controller.DLLs;
using SAT.Api.Models;

namespace SAT.Api.Controller.Abstracao
{
    internal class MFEConexaoDireta : SATAbstracao
    {
        /// <summary>
        /// Activation code copied once from the configuration; every native call made here except
        /// ConsultarSAT receives it.
        /// </summary>
        private string CodigoAtivacao;
        private SATReq _Configuracoes;

        internal MFEConexaoDireta(SATReq Configuracoes)
        {
            CodigoAtivacao = Configuracoes.CodigoDeAtivacao;
            // Records the device type in the inherited TipoDispositivo field as MFE_CE.
            TipoDispositivo = Enum_SAT_TipoSAT.MFE_CE;
            _Configuracoes = Configuracoes;
        }

        internal override string AssociarAssinatura(string CNPJs, string AssinaturaCNPJs)
        {
            // The second argument of GetStringFromPointer is true here and in seven other methods,
            // and false for the cancel, send-sale, operational-status and log calls; keep that
            // pairing when adding or changing a call.
            return SATUtils.GetStringFromPointer(MFE_DLL_ConexaoDireta.AssociarAssinatura(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, CNPJs, AssinaturaCNPJs), true);
        }

        internal override string AtivarSAT(int SubComando, string CNPJ, int cUF)
        {
            return SATUtils.GetStringFromPointer(MFE_DLL_ConexaoDireta.AtivarMFe(SATUtils.GerarNumeroAleatorio(), SubComando, CodigoAtivacao, CNPJ, cUF), true);
        }

        internal override string AtualizarSoftwareSAT()
        {
            return SATUtils.GetStringFromPointer(MFE_DLL_ConexaoDireta.AtualizarSoftwareMFe(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao), true);
        }

        internal override string BloquearSAT()
        {
            return SATUtils.GetStringFromPointer(MFE_DLL_ConexaoDireta.BloquearMFe(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao), true);
        }

        internal override string CancelarUltimaVenda(string ChaveDeAcesso, string DadosCancelamento)
        {
            // This overload gets a fresh session number from GerarNumeroAleatorio, whereas the
            // overload below forwards the caller's value, e.g. CancelarUltimaVenda(42, chave,
            // dados) sends 42 unchanged.
            return SATUtils.GetStringFromPointer(MFE_DLL_ConexaoDireta.CancelarUltimaVenda(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, ChaveDeAcesso, DadosCancelamento), false);
        }

        internal override string CancelarUltimaVenda(int NumeroSessao, string ChaveDeAcesso, string DadosCancelamento)
        {
            return SATUtils.GetStringFromPointer(MFE_DLL_ConexaoDireta.CancelarUltimaVenda(NumeroSessao, CodigoAtivacao, ChaveDeAcesso, DadosCancelamento), false);
        }

        internal override string ConfigurarInterfaceDeRede(string DadosConfiguracao)
        {
            // Throws on every call without touching the DLL, so callers dispatching through
            // SATAbstracao get an exception for this operation on this device type.
            throw new Exception("Não Implementado - Deverá ser realizado pela aplicação do Fabricante");
        }

        internal override string ConsultarNumeroSessao(int NumeroSessaoConsulta)
        {
            return SATUtils.GetStringFromPointer(MFE_DLL_ConexaoDireta.ConsultarNumeroSessao(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, NumeroSessaoConsulta), true);
        }

        internal override string ConsultarSAT()
        {
            // Only this call omits the activation code, matching the native ConsultarSAT, which
            // takes just a session number.
            return SATUtils.GetStringFromPointer(MFE_DLL_ConexaoDireta.ConsultarSAT(SATUtils.GerarNumeroAleatorio()), true);
        }

        internal override string ConsultarStatusOperacional()
        {
            return SATUtils.GetStringFromPointer(MFE_DLL_ConexaoDireta.ConsultarStatusOperacional(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao), false);
        }

        internal override string DesbloquearSAT()
        {
            return SATUtils.GetStringFromPointer(MFE_DLL_ConexaoDireta.DesbloquearMFe(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao), true);
        }

        internal override string EnviarDadosVenda(string DadosVenda)
        {
            return SATUtils.GetStringFromPointer(MFE_DLL_ConexaoDireta.EnviarDadosVenda(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, DadosVenda), false);
        }

        internal override string EnviarDadosVenda(int NumeroSessao, string DadosVenda)
        {
            return SATUtils.GetStringFromPointer(MFE_DLL_ConexaoDireta.EnviarDadosVenda(NumeroSessao, CodigoAtivacao, DadosVenda), false);
        }

        internal override string ExtrairLogs()
        {
            return SATUtils.GetStringFromPointer(MFE_DLL_ConexaoDireta.ExtrairLogs(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao), false);
        }

        internal override string TesteFimAFim(string DadosVenda)
        {
            return SATUtils.GetStringFromPointer(MFE_DLL_ConexaoDireta.TesteFimAFim(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, DadosVenda), true);
        }

        internal override string TrocarCodigoDeAtivacao(int opcao, string NovoCodigo, string ConfirmarNovoCodigo)
        {
            // Like ConfigurarInterfaceDeRede, this throws a plain Exception; the stored activation
            // code is never changed by this class.
            throw new Exception("Não Implementado - Deverá ser realizado pela aplicação do Fabricante");
        }
    }
}
