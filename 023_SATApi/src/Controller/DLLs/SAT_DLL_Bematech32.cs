/*
 * Declares the entry points of BemaSAT.dll for platform invoke, with one static extern per SAT
 * operation. Each returns an IntPtr that points to the native result. No CallingConvention or
 * CharSet is set, so the DllImport defaults apply: the Winapi calling convention and ANSI
 * marshalling of every string parameter. The library is loaded on the first call, not when the
 * class is first used. A missing DLL therefore raises DllNotFoundException at that call, and a
 * missing export raises EntryPointNotFoundException.
 */
using System;
using System.Runtime.InteropServices;

namespace SAT.Api.Controller.DLLs
{
    /// <summary>
    /// In every declaration except AtivarSAT and ConsultarSAT, parameters follow the same order the
    /// adapters use with their DLL classes: session first, activation code second, then operation
    /// data.
    /// </summary>
    internal static class SAT_DLL_Bematech32
    {
        
        [DllImport("BemaSAT.dll")]
        public static extern IntPtr AssociarAssinatura(int NumeroSessao,
                                                       string CodigoAtivacao,
                                                       string CNPJs,
                                                       string AssinaturaCNPJs);

        /// <summary>
        /// SubComando sits between the session and the activation code; this is the only
        /// declaration here that takes a code without putting it second.
        /// </summary>
        [DllImport("BemaSAT.dll")]
        public static extern IntPtr AtivarSAT(int NumeroSessao,
                                              int SubComando,
                                              string CodigoDeAtivacao, 
                                              string CNPJ,
                                              int cUF);

        [DllImport("BemaSAT.dll")]
        public static extern IntPtr AtualizarSoftwareSAT(int NumeroSessao,
                                                         string CodigoAtivacao);

        [DllImport("BemaSAT.dll")]
        public static extern IntPtr BloquearSAT(int NumeroSessao,
                                                string CodigoDeAtivacao);

        /// <summary>
        /// Returns a pointer, not a .NET string, so callers must convert it, as the adapters do
        /// with SATUtils.GetStringFromPointer.
        /// </summary>
        [DllImport("BemaSAT.dll")]
        public static extern IntPtr CancelarUltimaVenda(int NumeroSessao, 
                                                        string CodigoAtivacao,
                                                        string ChaveDeAcesso,
                                                        string DadosCancelamento);

        [DllImport("BemaSAT.dll")]
        public static extern IntPtr ConfigurarInterfaceDeRede(int NumeroSessao,
                                                              string CodigoAtivacao,
                                                              string DadosConfiguracao);

        [DllImport("BemaSAT.dll")]
        public static extern IntPtr ConsultarNumeroSessao(int NumeroSessao,
                                                          string CodigoAtivacao,
                                                          int NumeroSessaoConsulta);

        /// <summary>
        /// Takes only a session number and no activation code.
        /// </summary>
        [DllImport("BemaSAT.dll")]
        public static extern IntPtr ConsultarSAT(int NumeroSessao);

        [DllImport("BemaSAT.dll")]
        public static extern IntPtr ConsultarStatusOperacional(int NumeroSessao,
                                                               string CodigoDeAtivacao);

        [DllImport("BemaSAT.dll")]
        public static extern IntPtr DesbloquearSAT(int NumeroSessao,
                                                   string CodigoDeAtivacao);

        [DllImport("BemaSAT.dll")]
        public static extern IntPtr EnviarDadosVenda(int NumeroSessao, 
                                                     string CodigoAtivacao,
                                                     string DadosVenda);

        [DllImport("BemaSAT.dll")]
        public static extern IntPtr ExtrairLogs(int NumeroSessao,
                                                string CodigoAtivacao);

        [DllImport("BemaSAT.dll")]
        public static extern IntPtr TesteFimAFim(int NumeroSessao,
                                                 string CodigoAtivacao,
                                                 string DadosVenda);

        /// <summary>
        /// opcao is an int placed between the current code and the new code with its confirmation.
        /// </summary>
        [DllImport("BemaSAT.dll")]
        public static extern IntPtr TrocarCodigoDeAtivacao(int NumeroSessao,
                                                           string CodigoAtivacao,
                                                           int opcao, 
                                                           string NovoCodigo,
                                                           string ConfirmarNovoCodigo);
    }
}
