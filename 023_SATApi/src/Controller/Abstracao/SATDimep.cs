/*
 * Forwards each SATAbstracao operation to the matching SAT_DLL_Dimep32 function and identifies the
 * device as SAT_SP. Each method builds its arguments the same way: a random number from
 * SATUtils.GerarNumeroAleatorio first, or the caller's NumeroSessao in the two overloads, then the
 * activation code held since construction, except for ConsultarSAT. The pointer that comes back is
 * turned into a string by SATUtils.GetStringFromPointer with true. The only field is that code,
 * and nothing here changes it.
 */
using SAT.Api.Controller.DLLs;
using SAT.Api.Models;

namespace SAT.Api.Controller.Abstracao
{
    internal class SATDimep : SATAbstracao
    {
        /// <summary>
        /// Given in the constructor and reused by every call except ConsultarSAT.
        /// </summary>
        private string CodigoAtivacao;

        internal SATDimep(string CodigoDeAtivacao)
        {
            this.CodigoAtivacao = CodigoDeAtivacao;
            // SAT_SP, as in the other SAT classes; MFEGeral sets MFE_CE instead.
            TipoDispositivo = Enum_SAT_TipoSAT.SAT_SP;
        }

        internal override string AssociarAssinatura(string CNPJs, string AssinaturaCNPJs)
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Dimep32.AssociarAssinatura(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, CNPJs, AssinaturaCNPJs), true);
        }

        internal override string AtivarSAT(int SubComando, string CNPJ, int cUF)
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Dimep32.AtivarSAT(SATUtils.GerarNumeroAleatorio(), SubComando, CodigoAtivacao, CNPJ, cUF), true);
        }

        internal override string AtualizarSoftwareSAT()
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Dimep32.AtualizarSoftwareSAT(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao), true);
        }

        internal override string BloquearSAT()
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Dimep32.BloquearSAT(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao), true);
        }

        internal override string CancelarUltimaVenda(string ChaveDeAcesso, string DadosCancelamento)
        {
            // Generates the first argument itself; the following overload accepts it as
            // NumeroSessao and is otherwise the same.
            return SATUtils.GetStringFromPointer(SAT_DLL_Dimep32.CancelarUltimaVenda(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, ChaveDeAcesso, DadosCancelamento), true);
        }

        internal override string CancelarUltimaVenda(int NumeroSessao, string ChaveDeAcesso, string DadosCancelamento)
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Dimep32.CancelarUltimaVenda(NumeroSessao, CodigoAtivacao, ChaveDeAcesso, DadosCancelamento), true);
        }

        internal override string ConfigurarInterfaceDeRede(string DadosConfiguracao)
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Dimep32.ConfigurarInterfaceDeRede(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, DadosConfiguracao), true);
        }

        internal override string ConsultarNumeroSessao(int NumeroSessaoConsulta)
        {
            // The random value goes first and NumeroSessaoConsulta, the number to look up, goes
            // third; they are distinct arguments.
            return SATUtils.GetStringFromPointer(SAT_DLL_Dimep32.ConsultarNumeroSessao(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, NumeroSessaoConsulta), true);
        }

        internal override string ConsultarSAT()
        {
            // Receives only the random number; no activation code is passed.
            return SATUtils.GetStringFromPointer(SAT_DLL_Dimep32.ConsultarSAT(SATUtils.GerarNumeroAleatorio()), true);
        }

        internal override string ConsultarStatusOperacional()
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Dimep32.ConsultarStatusOperacional(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao), true);
        }

        internal override string DesbloquearSAT()
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Dimep32.DesbloquearSAT(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao), true);
        }

        internal override string EnviarDadosVenda(string DadosVenda)
        {
            // A fresh random number per call; the overload below takes a caller-chosen one.
            return SATUtils.GetStringFromPointer(SAT_DLL_Dimep32.EnviarDadosVenda(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, DadosVenda), true);
        }

        internal override string EnviarDadosVenda(int NumeroSessao, string DadosVenda)
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Dimep32.EnviarDadosVenda(NumeroSessao, CodigoAtivacao, DadosVenda), true);
        }

        internal override string ExtrairLogs()
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Dimep32.ExtrairLogs(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao), true);
        }

        internal override string TesteFimAFim(string DadosVenda)
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Dimep32.TesteFimAFim(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, DadosVenda), true);
        }

        internal override string TrocarCodigoDeAtivacao(int opcao, string NovoCodigo, string ConfirmarNovoCodigo)
        {
            // The stored code travels with opcao and the new code in both positions. The field is
            // left unchanged, so this instance keeps sending the old code on later calls.
            return SATUtils.GetStringFromPointer(SAT_DLL_Dimep32.TrocarCodigoDeAtivacao(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, opcao, NovoCodigo, ConfirmarNovoCodigo), true);
        }
    }
}
