/*
 * Declares the exports of dllsatcontrolid.dll for platform invoke, with an explicit StdCall
 * convention on every entry. Each function returns an IntPtr to the native reply. String arguments
 * use the default ANSI marshalling because no CharSet is given. Int32 and String are the same
 * types as int and string, so these signatures line up with the other DLL classes.
 */
using System;
using System.Runtime.InteropServices;

namespace SAT.Api.Controller.DLLs
{
    /// <summary>
    /// Besides the operations the adapters override, this class also declares
    /// ComunicarCertificadoICPBRASIL.
    /// </summary>
    internal static class SAT_DLL_ControlId32
    {
        /// <summary>
        /// subComando comes before the activation code, as in the other DLL classes.
        /// </summary>
        [DllImport("dllsatcontrolid.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr AtivarSAT(Int32 numeroSessao, Int32 subComando, String codigoDeAtivacao, String CNPJ, Int32 cUF);
        /// <summary>
        /// This export is not among the SATAbstracao overrides used in the adapters. It sends a
        /// certificate string along with the session number and activation code.
        /// </summary>
        [DllImport("dllsatcontrolid.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr ComunicarCertificadoICPBRASIL(Int32 numeroSessao, String codigoDeAtivacao, String certificado);
        [DllImport("dllsatcontrolid.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr EnviarDadosVenda(Int32 numeroSessao, String codigoDeAtivacao, String dadosVenda);
        [DllImport("dllsatcontrolid.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr CancelarUltimaVenda(Int32 numeroSessao, String codigoDeAtivacao, String chave, String dadosCancelamento);
        /// <summary>
        /// This is the only export here that takes no activation code.
        /// </summary>
        [DllImport("dllsatcontrolid.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr ConsultarSAT(Int32 numeroSessao);
        [DllImport("dllsatcontrolid.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr TesteFimAFim(Int32 numeroSessao, String codigoDeAtivacao, String dadosVenda);
        [DllImport("dllsatcontrolid.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr ConsultarStatusOperacional(Int32 numeroSessao, String codigoDeAtivacao);
        /// <summary>
        /// cNumeroDeSessao is the session being looked up, and numeroSessao is the session for this
        /// call.
        /// </summary>
        [DllImport("dllsatcontrolid.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr ConsultarNumeroSessao(Int32 numeroSessao, String codigoDeAtivacao, Int32 cNumeroDeSessao);
        [DllImport("dllsatcontrolid.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr ConfigurarInterfaceDeRede(Int32 numeroSessao, String codigoDeAtivacao, String dadosConfiguracao);
        [DllImport("dllsatcontrolid.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr AssociarAssinatura(Int32 numeroSessao, String codigoDeAtivacao, String CNPJvalue, String assinaturaCNPJs);
        [DllImport("dllsatcontrolid.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr ExtrairLogs(Int32 numeroSessao, String codigoDeAtivacao);
        [DllImport("dllsatcontrolid.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr BloquearSAT(Int32 numeroSessao, String codigoDeAtivacao);
        [DllImport("dllsatcontrolid.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr DesbloquearSAT(Int32 numeroSessao, String codigoDeAtivacao);
        /// <summary>
        /// Uses int rather than Int32 here, which marshals to the same type.
        /// </summary>
        [DllImport("dllsatcontrolid.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr TrocarCodigoDeAtivacao(int numeroSessao, String codigoDeAtivacao, int opcao, String novoCodigo, String confNovoCodigo);
        [DllImport("dllsatcontrolid.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr AtualizarSoftwareSAT(int numeroSessao, String codigoDeAtivacao);
    }
}
