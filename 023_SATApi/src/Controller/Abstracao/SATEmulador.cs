/*
 * Adapts each SATAbstracao operation to the matching native function in SAT_DLL_Emulador32, with
 * one override per operation. Each call passes the method's parameters and, in every method except
 * ConsultarSAT, the activation code stored at construction. The returned IntPtr is turned into a
 * string by SATUtils.GetStringFromPointer, always with false as the second argument; the Epson and
 * Tanca adapters pass true. Unless an overload takes NumeroSessao from the caller, each call gets
 * its own session number from SATUtils.GerarNumeroAleatorio. The instance keeps no other state, so
 * the calls do not depend on one another.
 */
using SAT.Api.Controller.DLLs;

namespace SAT.Api.Controller.Abstracao
{
    internal class SATEmulador : SATAbstracao
    {
        /// <summary>
        /// Activation code sent with every call except ConsultarSAT. Only the constructor sets it,
        /// so after TrocarCodigoDeAtivacao later calls on this instance still send the code given
        /// at construction.
        /// </summary>
        string CodigoAtivacao;
        internal SATEmulador(string CodigoDeAtivacao)
        {
            CodigoAtivacao = CodigoDeAtivacao;
            // Sets the inherited TipoDispositivo to SAT_SP, the same value the Epson and Tanca
            // adapters use.
            TipoDispositivo = Enum_SAT_TipoSAT.SAT_SP;
        }

        internal override string AssociarAssinatura(string CNPJs, string AssinaturaCNPJs)
        {
            return SATUtils.GetStringFromPointer((SAT_DLL_Emulador32.AssociarAssinatura(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, CNPJs, AssinaturaCNPJs)), false);
        }

        internal override string AtivarSAT(int SubComando, string CNPJ, int cUF)
        {
            // Arguments map to the native export by position, so SubComando goes before the
            // activation code here. cUF is passed as a plain int and is not checked against
            // Enum_UFs.
            return SATUtils.GetStringFromPointer((SAT_DLL_Emulador32.AtivarSAT(SATUtils.GerarNumeroAleatorio(), SubComando, CodigoAtivacao, CNPJ, cUF)), false);
        }

        internal override string AtualizarSoftwareSAT()
        {
            return SATUtils.GetStringFromPointer((SAT_DLL_Emulador32.AtualizarSoftwareSAT(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao)), false);
        }

        internal override string BloquearSAT()
        {
            return SATUtils.GetStringFromPointer((SAT_DLL_Emulador32.BloquearSAT(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao)), false);
        }

        internal override string CancelarUltimaVenda(string ChaveDeAcesso, string DadosCancelamento)
        {
            return SATUtils.GetStringFromPointer((SAT_DLL_Emulador32.CancelarUltimaVenda(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, ChaveDeAcesso, DadosCancelamento)), false);
        }

        internal override string CancelarUltimaVenda(int NumeroSessao, string ChaveDeAcesso, string DadosCancelamento)
        {
            // This overload uses the caller's session number, and like the other emulator
            // methods passes false to GetStringFromPointer.
            return SATUtils.GetStringFromPointer((SAT_DLL_Emulador32.CancelarUltimaVenda(NumeroSessao, CodigoAtivacao, ChaveDeAcesso, DadosCancelamento)), false);
        }

        internal override string ConfigurarInterfaceDeRede(string DadosConfiguracao)
        {
            return SATUtils.GetStringFromPointer((SAT_DLL_Emulador32.ConfigurarInterfaceDeRede(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, DadosConfiguracao)), false);
        }

        internal override string ConsultarNumeroSessao(int NumeroSessaoConsulta)
        {
            // The generated number is the session of this query. NumeroSessaoConsulta is the
            // earlier session being asked about, and the two go in as separate arguments.
            return SATUtils.GetStringFromPointer((SAT_DLL_Emulador32.ConsultarNumeroSessao(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, NumeroSessaoConsulta)), false);
        }

        internal override string ConsultarSAT()
        {
            // Only a session number is passed here; no activation code is sent.
            return SATUtils.GetStringFromPointer((SAT_DLL_Emulador32.ConsultarSAT(SATUtils.GerarNumeroAleatorio())), false);
        }

        internal override string ConsultarStatusOperacional()
        {
            return SATUtils.GetStringFromPointer((SAT_DLL_Emulador32.ConsultarStatusOperacional(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao)), false);
        }

        internal override string DesbloquearSAT()
        {
            return SATUtils.GetStringFromPointer((SAT_DLL_Emulador32.DesbloquearSAT(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao)), false);
        }

        internal override string EnviarDadosVenda(string DadosVenda)
        {
            return SATUtils.GetStringFromPointer((SAT_DLL_Emulador32.EnviarDadosVenda(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, DadosVenda)), false);
        }

        internal override string EnviarDadosVenda(int NumeroSessao, string DadosVenda)
        {
            // Same as the sale overload above: caller-chosen session number and false for
            // GetStringFromPointer, as in the generated-session version.
            return SATUtils.GetStringFromPointer((SAT_DLL_Emulador32.EnviarDadosVenda(NumeroSessao, CodigoAtivacao, DadosVenda)), false);
        }

        internal override string ExtrairLogs()
        {
            return SATUtils.GetStringFromPointer((SAT_DLL_Emulador32.ExtrairLogs(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao)), false);
        }

        internal override string TesteFimAFim(string DadosVenda)
        {
            return SATUtils.GetStringFromPointer((SAT_DLL_Emulador32.TesteFimAFim(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, DadosVenda)), false);
        }

        internal override string TrocarCodigoDeAtivacao(int opcao, string NovoCodigo, string ConfirmarNovoCodigo)
        {
            // The stored code is sent as the current code. opcao goes between it and the new code
            // with its confirmation, following the native parameter order.
            return SATUtils.GetStringFromPointer((SAT_DLL_Emulador32.TrocarCodigoDeAtivacao(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, opcao, NovoCodigo, ConfirmarNovoCodigo)), false);
        }
    }
}
