/*
 * Binds each SATAbstracao operation to the native functions of SAT_DLL_Tanca32, called through its
 * fully qualified name although the namespace is also imported. Every method passes a session
 * number, and every method except ConsultarSAT also passes the stored activation code. Most
 * methods take the session number from SATUtils.GerarNumeroAleatorio, while two overloads take it
 * from the caller. The returned IntPtr goes to SATUtils.GetStringFromPointer with true, as in the
 * Epson adapter. The converted string is returned to the caller unchanged, with no parsing or
 * error handling here.
 */
using SAT.Api.Controller.DLLs;

namespace SAT.Api.Controller.Abstracao
{
    internal class SATTanca:SATAbstracao
    {
        /// <summary>
        /// Activation code held for the life of the instance; only the constructor assigns it.
        /// </summary>
        string CodigoAtivacao;
        internal SATTanca(string CodigoDeAtivacao)
        {
            CodigoAtivacao = CodigoDeAtivacao;
            // TipoDispositivo is inherited from SATAbstracao, and this adapter always reports
            // SAT_SP.
            TipoDispositivo = Enum_SAT_TipoSAT.SAT_SP;
        }

        internal override string AssociarAssinatura(string CNPJs, string AssinaturaCNPJs)
        {
            return SATUtils.GetStringFromPointer(SAT.Api.Controller.DLLs.SAT_DLL_Tanca32.AssociarAssinatura(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, CNPJs, AssinaturaCNPJs), true);
        }


        internal override string AtivarSAT(int SubComando, string CNPJ, int cUF)
        {
            // SubComando goes before the activation code in the native call. cUF is forwarded as
            // an int without any check.
            return SATUtils.GetStringFromPointer(SAT.Api.Controller.DLLs.SAT_DLL_Tanca32.AtivarSAT(SATUtils.GerarNumeroAleatorio(), SubComando, CodigoAtivacao, CNPJ, cUF), true);
        }

        internal override string AtualizarSoftwareSAT()
        {
            return SATUtils.GetStringFromPointer(SAT.Api.Controller.DLLs.SAT_DLL_Tanca32.AtualizarSoftwareSAT(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao), true);
        }

        internal override string BloquearSAT()
        {
            return SATUtils.GetStringFromPointer(SAT.Api.Controller.DLLs.SAT_DLL_Tanca32.BloquearSAT(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao), true);
        }

        internal override string CancelarUltimaVenda(string ChaveDeAcesso, string DadosCancelamento)
        {
            // The session number is generated here, while the overload below takes it from the
            // caller.
            return SATUtils.GetStringFromPointer(SAT.Api.Controller.DLLs.SAT_DLL_Tanca32.CancelarUltimaVenda(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, ChaveDeAcesso, DadosCancelamento), true);
        }

        internal override string CancelarUltimaVenda(int NumeroSessao, string ChaveDeAcesso, string DadosCancelamento)
        {
            return SATUtils.GetStringFromPointer(SAT.Api.Controller.DLLs.SAT_DLL_Tanca32.CancelarUltimaVenda(NumeroSessao, CodigoAtivacao, ChaveDeAcesso, DadosCancelamento), true);
        }

        internal override string ConfigurarInterfaceDeRede(string DadosConfiguracao)
        {
            return SATUtils.GetStringFromPointer(SAT.Api.Controller.DLLs.SAT_DLL_Tanca32.ConfigurarInterfaceDeRede(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, DadosConfiguracao), true);
        }

        internal override string ConsultarNumeroSessao(int NumeroSessaoConsulta)
        {
            // The generated number is this call's own session, separate from NumeroSessaoConsulta,
            // which is the session being queried.
            return SATUtils.GetStringFromPointer(SAT.Api.Controller.DLLs.SAT_DLL_Tanca32.ConsultarNumeroSessao(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, NumeroSessaoConsulta), true);
        }

        internal override string ConsultarSAT()
        {
            // No activation code goes with this call, only the session number.
            return SATUtils.GetStringFromPointer(SAT.Api.Controller.DLLs.SAT_DLL_Tanca32.ConsultarSAT(SATUtils.GerarNumeroAleatorio()), true);
        }

        internal override string ConsultarStatusOperacional()
        {
            return SATUtils.GetStringFromPointer(SAT.Api.Controller.DLLs.SAT_DLL_Tanca32.ConsultarStatusOperacional(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao), true);
        }

        internal override string DesbloquearSAT()
        {
            return SATUtils.GetStringFromPointer(SAT.Api.Controller.DLLs.SAT_DLL_Tanca32.DesbloquearSAT(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao), true);
        }

        internal override string EnviarDadosVenda(string DadosVenda)
        {
            return SATUtils.GetStringFromPointer(SAT.Api.Controller.DLLs.SAT_DLL_Tanca32.EnviarDadosVenda(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, DadosVenda), true);
        }

        internal override string EnviarDadosVenda(int NumeroSessao, string DadosVenda)
        {
            // Sends the sale under the caller's NumeroSessao rather than a generated one.
            return SATUtils.GetStringFromPointer(SAT.Api.Controller.DLLs.SAT_DLL_Tanca32.EnviarDadosVenda(NumeroSessao, CodigoAtivacao, DadosVenda), true);
        }

        internal override string ExtrairLogs()
        {
            // Passes only the session number and the stored code. Whatever the native side returns
            // comes back as the converted string.
            return SATUtils.GetStringFromPointer(SAT.Api.Controller.DLLs.SAT_DLL_Tanca32.ExtrairLogs(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao), true);
        }

        internal override string TesteFimAFim(string DadosVenda)
        {
            return SATUtils.GetStringFromPointer(SAT.Api.Controller.DLLs.SAT_DLL_Tanca32.TesteFimAFim(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, DadosVenda), true);
        }

        internal override string TrocarCodigoDeAtivacao(int opcao, string NovoCodigo, string ConfirmarNovoCodigo)
        {
            // The stored code is sent as the current one and CodigoAtivacao is not updated
            // afterwards. Later calls on this instance keep sending the code given at
            // construction.
            return SATUtils.GetStringFromPointer(SAT.Api.Controller.DLLs.SAT_DLL_Tanca32.TrocarCodigoDeAtivacao(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, opcao, NovoCodigo, ConfirmarNovoCodigo), true);
        }
    }
}
