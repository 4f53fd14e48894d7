/*
 * Connects SATAbstracao to SAT_DLL_Elgin32, which is a different wrapper from the MFE_DLL_Elgin32
 * used by MFEGeral, and sets the device type to SAT_SP. Each method issues one native call with a
 * new random number from SATUtils.GerarNumeroAleatorio first, or NumeroSessao in the two overloads
 * that accept it. The constructor's activation code goes with every call except ConsultarSAT.
 * Returned pointers are converted by SATUtils.GetStringFromPointer with true.
 */
using SAT.Api.Controller.DLLs;
using SAT.Api.Models;

namespace SAT.Api.Controller.Abstracao
{
    internal class SATElgin : SATAbstracao
    {
        /// <summary>
        /// Stored by the constructor and passed to every call except ConsultarSAT.
        /// </summary>
        private string CodigoAtivacao;

        internal SATElgin(string CodigoDeAtivacao)
        {
            this.CodigoAtivacao = CodigoDeAtivacao;
            // SAT_SP, like the other SAT classes; MFEGeral reports MFE_CE.
            TipoDispositivo = Enum_SAT_TipoSAT.SAT_SP;
        }

        internal override string AssociarAssinatura(string CNPJs, string AssinaturaCNPJs)
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Elgin32.AssociarAssinatura(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, CNPJs, AssinaturaCNPJs), true);
        }

        internal override string AtivarSAT(int SubComando, string CNPJ, int cUF)
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Elgin32.AtivarSAT(SATUtils.GerarNumeroAleatorio(), SubComando, CodigoAtivacao, CNPJ, cUF), true);
        }

        internal override string AtualizarSoftwareSAT()
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Elgin32.AtualizarSoftwareSAT(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao), true);
        }

        internal override string BloquearSAT()
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Elgin32.BloquearSAT(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao), true);
        }

        internal override string CancelarUltimaVenda(string ChaveDeAcesso, string DadosCancelamento)
        {
            // Random first argument; the overload after this one passes the caller's NumeroSessao
            // and is otherwise identical.
            return SATUtils.GetStringFromPointer(SAT_DLL_Elgin32.CancelarUltimaVenda(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, ChaveDeAcesso, DadosCancelamento), true);
        }

        internal override string CancelarUltimaVenda(int NumeroSessao, string ChaveDeAcesso, string DadosCancelamento)
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Elgin32.CancelarUltimaVenda(NumeroSessao, CodigoAtivacao, ChaveDeAcesso, DadosCancelamento), true);
        }

        internal override string ConfigurarInterfaceDeRede(string DadosConfiguracao)
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Elgin32.ConfigurarInterfaceDeRede(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, DadosConfiguracao), true);
        }

        internal override string ConsultarNumeroSessao(int NumeroSessaoConsulta)
        {
            // Sends two different numbers: a newly drawn one first and NumeroSessaoConsulta, the
            // session looked up, third.
            return SATUtils.GetStringFromPointer(SAT_DLL_Elgin32.ConsultarNumeroSessao(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, NumeroSessaoConsulta), true);
        }

        internal override string ConsultarSAT()
        {
            // Passes only the random number, without the activation code.
            return SATUtils.GetStringFromPointer(SAT_DLL_Elgin32.ConsultarSAT(SATUtils.GerarNumeroAleatorio()), true);
        }

        internal override string ConsultarStatusOperacional()
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Elgin32.ConsultarStatusOperacional(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao), true);
        }

        internal override string DesbloquearSAT()
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Elgin32.DesbloquearSAT(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao), true);
        }

        internal override string EnviarDadosVenda(string DadosVenda)
        {
            // Each call draws a new random number; the overload below uses one given by the
            // caller.
            return SATUtils.GetStringFromPointer(SAT_DLL_Elgin32.EnviarDadosVenda(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, DadosVenda), true);
        }

        internal override string EnviarDadosVenda(int NumeroSessao, string DadosVenda)
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Elgin32.EnviarDadosVenda(NumeroSessao, CodigoAtivacao, DadosVenda), true);
        }

        internal override string ExtrairLogs()
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Elgin32.ExtrairLogs(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao), true);
        }

        internal override string TesteFimAFim(string DadosVenda)
        {
            return SATUtils.GetStringFromPointer(SAT_DLL_Elgin32.TesteFimAFim(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, DadosVenda), true);
        }

        internal override string TrocarCodigoDeAtivacao(int opcao, string NovoCodigo, string ConfirmarNovoCodigo)
        {
            // Passes the current code with opcao and both copies of the new code. Because
            // CodigoAtivacao is not reassigned, later calls on this instance still send the code
            // the constructor received.
            return SATUtils.GetStringFromPointer(SAT_DLL_Elgin32.TrocarCodigoDeAtivacao(SATUtils.GerarNumeroAleatorio(), CodigoAtivacao, opcao, NovoCodigo, ConfirmarNovoCodigo), true);
        }
    }
}
