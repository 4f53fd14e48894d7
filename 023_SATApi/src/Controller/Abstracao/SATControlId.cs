/*
 * Maps each SATAbstracao operation onto one call into SAT_DLL_ControlId32 and sets the device type
 * to SAT_SP. A call gets a new random first argument from SATUtils.GerarNumeroAleatorio, unless it
 * is one of the overloads where the caller supplies NumeroSessao. It also gets the activation code
 * saved by the constructor, except ConsultarSAT. The returned pointer always goes through
 * SATUtils.GetStringFromPointer with true. The instance holds only that one code, set once.
 */
using SAT.Api.Controller.DLLs;
using SAT.Api.Models;

namespace SAT.Api.Controller.Abstracao
{
    internal class SATControlId : SATAbstracao
    {
        /// <summary>
        /// Assigned once in the constructor; every call except ConsultarSAT sends it.
        /// </summary>
        private string CodigoAtivacao;

        internal SATControlId(string CodigoDeAtivacao)
        {
            this.CodigoAtivacao = CodigoDeAtivacao;
            // The same device type as the other SAT classes; MFEGeral differs by setting MFE_CE.
            TipoDispositivo = Enum_SAT_TipoSAT.SAT_SP;
        }

        internal override string AssociarAssinatura(string CNPJs, string AssinaturaCNPJs)
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_ControlId32.AssociarAssinatura(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, CNPJs, AssinaturaCNPJs), true);
        }

        internal override string AtivarSAT(int SubComando, string CNPJ, int cUF)
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_ControlId32.AtivarSAT(SATUtils.GerarNumeroAleatorio(), SubComando, CodigoAtivacao, CNPJ, cUF), true);
        }

        internal override string AtualizarSoftwareSAT()
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_ControlId32.AtualizarSoftwareSAT(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao), true);
        }

        internal override string BloquearSAT()
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_ControlId32.BloquearSAT(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao), true);
        }

        internal override string CancelarUltimaVenda(string ChaveDeAcesso, string DadosCancelamento)
        {
            // Draws its own random number; the overload below takes NumeroSessao from the caller
            // and otherwise matches this one.
            return SATUtils.GetStringFromPointer(SAT_DLL_ControlId32.CancelarUltimaVenda(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, ChaveDeAcesso, DadosCancelamento), true);
        }

        internal override string CancelarUltimaVenda(int NumeroSessao, string ChaveDeAcesso, string DadosCancelamento)
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_ControlId32.CancelarUltimaVenda(NumeroSessao, CodigoAtivacao, ChaveDeAcesso, DadosCancelamento), true);
        }

        internal override string ConfigurarInterfaceDeRede(string DadosConfiguracao)
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_ControlId32.ConfigurarInterfaceDeRede(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, DadosConfiguracao), true);
        }

        internal override string ConsultarNumeroSessao(int NumeroSessaoConsulta)
        {
            // The first argument is newly random, while NumeroSessaoConsulta, the session being
            // queried, is passed third, so the two values are unrelated.
            return SATUtils.GetStringFromPointer(SAT_DLL_ControlId32.ConsultarNumeroSessao(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, NumeroSessaoConsulta), true);
        }

        internal override string ConsultarSAT()
        {
            // The only call here that sends no activation code, just the random number.
            return SATUtils.GetStringFromPointer(SAT_DLL_ControlId32.ConsultarSAT(SATUtils.GerarNumeroAleatorio()), true);
        }

        internal override string ConsultarStatusOperacional()
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_ControlId32.ConsultarStatusOperacional(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao), true);
        }

        internal override string DesbloquearSAT()
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_ControlId32.DesbloquearSAT(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao), true);
        }

        internal override string EnviarDadosVenda(string DadosVenda)
        {
            // Random first argument on every call; the next overload lets the caller set it.
            return SATUtils.GetStringFromPointer(SAT_DLL_ControlId32.EnviarDadosVenda(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, DadosVenda), true);
        }

        internal override string EnviarDadosVenda(int NumeroSessao, string DadosVenda)
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_ControlId32.EnviarDadosVenda(NumeroSessao, CodigoAtivacao, DadosVenda), true);
        }

        internal override string ExtrairLogs()
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_ControlId32.ExtrairLogs(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao), true);
        }

        internal override string TesteFimAFim(string DadosVenda)
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_ControlId32.TesteFimAFim(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, DadosVenda), true);
        }

        internal override string TrocarCodigoDeAtivacao(int opcao, string NovoCodigo, string ConfirmarNovoCodigo)
        {
            // Sends the stored code with opcao and the new code twice. CodigoAtivacao keeps its
            // old value afterwards, so following calls on this object still use the code passed to
            // the constructor.
            return SATUtils.GetStringFromPointer(SAT_DLL_ControlId32.TrocarCodigoDeAtivacao(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, opcao, NovoCodigo, ConfirmarNovoCodigo), true);
        }
    }
}
