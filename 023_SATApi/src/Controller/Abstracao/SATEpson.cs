/*
 * Forwards each SATAbstracao operation to the matching native function in SAT_DLL_Epson32. Every
 * method turns the returned IntPtr into a string through SATUtils.GetStringFromPointer and passes
 * true as its second argument. Each call gets a session number from SATUtils.GerarNumeroAleatorio,
 * unless an overload takes NumeroSessao from the caller. The activation code given to the
 * constructor is reused for every operation except ConsultarSAT, which sends only a session
 * number.
 */
using SAT.Api.Controller.DLLs;

namespace SAT.Api.Controller.Abstracao
{
    internal class SATEpson : SATAbstracao
    {
        /// <summary>
        /// Set once in the constructor and never reassigned, so a code changed through
        /// TrocarCodigoDeAtivacao is not what this instance sends afterwards.
        /// </summary>
        string CodigoAtivacao;
        internal SATEpson(string CodigoDeAtivacao)
        {
            CodigoAtivacao = CodigoDeAtivacao;
            // Marks the device as SAT_SP in the inherited TipoDispositivo field, as the other
            // adapters do.
            TipoDispositivo = Enum_SAT_TipoSAT.SAT_SP;
        }

        internal override string AssociarAssinatura(string CNPJs, string AssinaturaCNPJs)
        {
            // The emulator adapter passes false for the same conversion, whereas this adapter
            // passes true.
            return SATUtils.GetStringFromPointer((SAT_DLL_Epson32.AssociarAssinatura(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, CNPJs, AssinaturaCNPJs)), true);
        }

        internal override string AtivarSAT(int SubComando, string CNPJ, int cUF)
        {
            return SATUtils.GetStringFromPointer((SAT_DLL_Epson32.AtivarSAT(SATUtils.GerarNumeroAleatorio(), SubComando, CodigoAtivacao, CNPJ, cUF)), true);
        }

        internal override string AtualizarSoftwareSAT()
        {
            return SATUtils.GetStringFromPointer((SAT_DLL_Epson32.AtualizarSoftwareSAT(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao)), true);
        }

        internal override string BloquearSAT()
        {
            return SATUtils.GetStringFromPointer((SAT_DLL_Epson32.BloquearSAT(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao)), true);
        }

        internal override string CancelarUltimaVenda(string ChaveDeAcesso, string DadosCancelamento)
        {
            return SATUtils.GetStringFromPointer((SAT_DLL_Epson32.CancelarUltimaVenda(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, ChaveDeAcesso, DadosCancelamento)), true);
        }

        internal override string CancelarUltimaVenda(int NumeroSessao, string ChaveDeAcesso, string DadosCancelamento)
        {
            // Uses the caller's NumeroSessao instead of generating one, so the caller knows the
            // session number before the call is made.
            return SATUtils.GetStringFromPointer((SAT_DLL_Epson32.CancelarUltimaVenda(NumeroSessao, CodigoAtivacao, ChaveDeAcesso, DadosCancelamento)), true);
        }

        internal override string ConfigurarInterfaceDeRede(string DadosConfiguracao)
        {
            return SATUtils.GetStringFromPointer((SAT_DLL_Epson32.ConfigurarInterfaceDeRede(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, DadosConfiguracao)), true);
        }

        internal override string ConsultarNumeroSessao(int NumeroSessaoConsulta)
        {
            // This call uses two session numbers: the generated one identifies the query, and
            // NumeroSessaoConsulta names the session being looked up.
            return SATUtils.GetStringFromPointer((SAT_DLL_Epson32.ConsultarNumeroSessao(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, NumeroSessaoConsulta)), true);
        }

        internal override string ConsultarSAT()
        {
            return SATUtils.GetStringFromPointer((SAT_DLL_Epson32.ConsultarSAT(SATUtils.GerarNumeroAleatorio())), true);
        }

        internal override string ConsultarStatusOperacional()
        {
            return SATUtils.GetStringFromPointer((SAT_DLL_Epson32.ConsultarStatusOperacional(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao)), true);
        }

        internal override string DesbloquearSAT()
        {
            return SATUtils.GetStringFromPointer((SAT_DLL_Epson32.DesbloquearSAT(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao)), true);
        }

        internal override string EnviarDadosVenda(string DadosVenda)
        {
            return SATUtils.GetStringFromPointer((SAT_DLL_Epson32.EnviarDadosVenda(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, DadosVenda)), true);
        }

        internal override string EnviarDadosVenda(int NumeroSessao, string DadosVenda)
        {
            // Follows the same pattern as the cancellation overload: the sale is sent under the
            // caller's session number.
            return SATUtils.GetStringFromPointer((SAT_DLL_Epson32.EnviarDadosVenda(NumeroSessao, CodigoAtivacao, DadosVenda)), true);
        }

        internal override string ExtrairLogs()
        {
            return SATUtils.GetStringFromPointer((SAT_DLL_Epson32.ExtrairLogs(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao)), true);
        }

        internal override string TesteFimAFim(string DadosVenda)
        {
            return SATUtils.GetStringFromPointer((SAT_DLL_Epson32.TesteFimAFim(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, DadosVenda)), true);
        }

        internal override string TrocarCodigoDeAtivacao(int opcao, string NovoCodigo, string ConfirmarNovoCodigo)
        {
            // The stored code is inserted before opcao. The native call therefore receives the
            // session, the current code, opcao, the new code and its confirmation.
            return SATUtils.GetStringFromPointer((SAT_DLL_Epson32.TrocarCodigoDeAtivacao(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, opcao, NovoCodigo, ConfirmarNovoCodigo)), true);
        }   
    }
}
