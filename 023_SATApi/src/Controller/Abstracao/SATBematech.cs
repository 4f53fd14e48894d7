/*
 * Adapts the SAT_DLL_Bematech32 entry points to the SATAbstracao operations and marks the device
 * as SAT_SP. Each method makes exactly one native call. The first argument is a fresh number from
 * SATUtils.GerarNumeroAleatorio, except in the overloads that take NumeroSessao from the caller.
 * The activation code stored at construction goes with most calls, and every returned pointer is
 * converted by SATUtils.GetStringFromPointer with true. No field changes after the constructor.
 */
using SAT.Api.Controller.DLLs;
using SAT.Api.Models;

namespace SAT.Api.Controller.Abstracao
{
    internal class SATBematech : SATAbstracao
    {
        /// <summary>
        /// Set only in the constructor and sent with every call except ConsultarSAT.
        /// </summary>
        private string CodigoAtivacao;

        internal SATBematech(string CodigoDeAtivacao)
        {
            this.CodigoAtivacao = CodigoDeAtivacao;
            // Sets the inherited device type to SAT_SP, the same value the other SAT classes use,
            // while MFEGeral uses MFE_CE.
            TipoDispositivo = Enum_SAT_TipoSAT.SAT_SP;
        }

        internal override string AssociarAssinatura(string CNPJs, string AssinaturaCNPJs)
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Bematech32.AssociarAssinatura(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, CNPJs, AssinaturaCNPJs), true);
        }

        internal override string AtivarSAT(int SubComando, string CNPJ, int cUF)
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Bematech32.AtivarSAT(SATUtils.GerarNumeroAleatorio(), SubComando, CodigoAtivacao, CNPJ, cUF), true);
        }

        internal override string AtualizarSoftwareSAT()
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Bematech32.AtualizarSoftwareSAT(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao), true);
        }

        internal override string BloquearSAT()
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Bematech32.BloquearSAT(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao), true);
        }

        /// <summary>
        /// A random first argument; the overload below places the caller's NumeroSessao there and
        /// is otherwise identical.
        /// </summary>
        internal override string CancelarUltimaVenda(string ChaveDeAcesso, string DadosCancelamento)
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Bematech32.CancelarUltimaVenda(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, ChaveDeAcesso, DadosCancelamento), true);
        }

        internal override string CancelarUltimaVenda(int NumeroSessao, string ChaveDeAcesso, string DadosCancelamento)
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Bematech32.CancelarUltimaVenda(NumeroSessao, CodigoAtivacao, ChaveDeAcesso, DadosCancelamento), true);
        }

        internal override string ConfigurarInterfaceDeRede(string DadosConfiguracao)
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Bematech32.ConfigurarInterfaceDeRede(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, DadosConfiguracao), true);
        }

        /// <summary>
        /// Two separate numbers are sent: a fresh random one as the first argument and
        /// NumeroSessaoConsulta, the number being looked up, as the third.
        /// </summary>
        internal override string ConsultarNumeroSessao(int NumeroSessaoConsulta)
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Bematech32.ConsultarNumeroSessao(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, NumeroSessaoConsulta), true);
        }

        internal override string ConsultarSAT()
        {
            // Sends only the random number; no activation code goes with this call.
            return SATUtils.GetStringFromPointer(SAT_DLL_Bematech32.ConsultarSAT(SATUtils.GerarNumeroAleatorio()), true);
        }

        internal override string ConsultarStatusOperacional()
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Bematech32.ConsultarStatusOperacional(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao), true);
        }

        internal override string DesbloquearSAT()
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Bematech32.DesbloquearSAT(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao), true);
        }

        internal override string EnviarDadosVenda(string DadosVenda)
        {
            // A new random number is drawn on each call; to choose the number yourself, use the
            // overload below.
            return SATUtils.GetStringFromPointer(SAT_DLL_Bematech32.EnviarDadosVenda(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, DadosVenda), true);
        }

        internal override string EnviarDadosVenda(int NumeroSessao, string DadosVenda)
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Bematech32.EnviarDadosVenda(NumeroSessao, CodigoAtivacao, DadosVenda), true);
        }

        internal override string ExtrairLogs()
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Bematech32.ExtrairLogs(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao), true);
        }

        internal override string TesteFimAFim(string DadosVenda)
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Bematech32.TesteFimAFim(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, DadosVenda), true);
        }

        internal override string TrocarCodigoDeAtivacao(int opcao, string NovoCodigo, string ConfirmarNovoCodigo)
        {
            // The current CodigoAtivacao goes with opcao and both copies of the new code. The
            // field is not updated afterwards, so later calls on this instance still send the
            // constructor's code.
            return SATUtils.GetStringFromPointer(SAT_DLL_Bematech32.TrocarCodigoDeAtivacao(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, opcao, NovoCodigo, ConfirmarNovoCodigo), true);
        }
    }
}
