/*
 * Declares the operation set each SAT or MFE implementation must provide, each operation returning
 * the device's reply as a string, plus two fields available to all subclasses.
 */
namespace SAT.Api.Controller.Abstracao
{
    internal abstract class SATAbstracao
    {
        /// <summary>
        /// Spelled CodigoAtivavao; MFEConexaoDireta and MFEGeral_OLD keep their own private
        /// CodigoAtivacao instead of using this field.
        /// </summary>
        internal string CodigoAtivavao;
        /// <summary>
        /// MFEConexaoDireta and MFEGeral_OLD set this to MFE_CE in their constructors.
        /// </summary>
        internal Enum_SAT_TipoSAT TipoDispositivo;

        internal abstract string AssociarAssinatura(string CNPJs, string AssinaturaCNPJs);
        internal abstract string AtivarSAT(int SubComando, string CNPJ, int cUF);
        internal abstract string AtualizarSoftwareSAT();
        internal abstract string BloquearSAT();
        /// <summary>
        /// This overloaded pair, and the EnviarDadosVenda pair, differ only in whether the caller
        /// supplies the session number.
        /// </summary>
        internal abstract string CancelarUltimaVenda(int NumeroSessao, string ChaveDeAcesso, string DadosCancelamento);
        internal abstract string CancelarUltimaVenda(string ChaveDeAcesso, string DadosCancelamento);
        internal abstract string ConfigurarInterfaceDeRede(string DadosConfiguracao);
        internal abstract string ConsultarNumeroSessao(int NumeroSessaoConsulta);
        internal abstract string ConsultarSAT();
        internal abstract string ConsultarStatusOperacional();
        internal abstract string DesbloquearSAT();
        internal abstract string EnviarDadosVenda(string DadosVenda);
        internal abstract string EnviarDadosVenda(int NumeroSessao, string DadosVenda);
        internal abstract string ExtrairLogs();
        internal abstract string TesteFimAFim(string DadosVenda);
        internal abstract string TrocarCodigoDeAtivacao(int opcao, string NovoCodigo, string ConfirmarNovoCodigo);
    }
}
