/*
 * Declares P/Invoke entry points into dllsatepson32.dll for the SAT command set. Every function
 * takes a session number first, except VersaoDllGerSAT, which takes nothing. Each returns an
 * IntPtr to a native reply that the caller must convert, as MFEConexaoDireta does for its own DLL
 * through SATUtils.GetStringFromPointer. Managed strings are marshalled with DllImport's default
 * character set, since no CharSet is given. Each declaration must match the native export in name,
 * argument order and calling convention, or the call fails to bind or corrupts the stack.
 */
using System;
using System.Runtime.InteropServices;

namespace SAT.Api.Controller.DLLs
{
    /// <summary>
    /// Uses Cdecl together with ExactSpelling = true, which makes the runtime bind only the literal
    /// export name without probing A- or W-suffixed variants. The MFE wrappers use StdCall, and the
    /// Tanca wrapper uses Cdecl without ExactSpelling. This wrapper also exposes
    /// ComunicarCertificadoICPBRASIL and VersaoDllGerSAT, which the other wrappers lack. Its
    /// TrocarCodigoDeAtivacao expects arguments in the order (session, code, opcao, novo,
    /// confirmacao).
    /// </summary>
    internal class SAT_DLL_Epson32
    {
        // AtivarSAT
        [DllImport("dllsatepson32.dll", CallingConvention = CallingConvention.Cdecl, ExactSpelling = true)]
        public static extern IntPtr AtivarSAT(int numeroSessao, int subComando, string codigoDeAtivacao, string CNPJ, int cUF);

        // ComunicarCertificadoICPBRASIL
        [DllImport("dllsatepson32.dll", CallingConvention = CallingConvention.Cdecl, ExactSpelling = true)]
        public static extern IntPtr ComunicarCertificadoICPBRASIL(int numeroSessao, string codigoDeAtivacao, string certificado);

        // EnviarDadosVenda
        [DllImport("dllsatepson32.dll", CallingConvention = CallingConvention.Cdecl, ExactSpelling = true)]
        public static extern IntPtr EnviarDadosVenda(int numeroSessao, string codigoDeAtivacao, string dadosVenda);

        // CancelarUltimaVenda
        [DllImport("dllsatepson32.dll", CallingConvention = CallingConvention.Cdecl, ExactSpelling = true)]
        public static extern IntPtr CancelarUltimaVenda(int numeroSessao, string codigoDeAtivacao, string chave, string dadosCancelamento);

        // ConsultarSAT
        [DllImport("dllsatepson32.dll", CallingConvention = CallingConvention.Cdecl, ExactSpelling = true)]
        public static extern IntPtr ConsultarSAT(int numeroSessao);

        // TesteFimAFim
        [DllImport("dllsatepson32.dll", CallingConvention = CallingConvention.Cdecl, ExactSpelling = true)]
        public static extern IntPtr TesteFimAFim(int numeroSessao, string codigoDeAtivacao, string dadosVenda);

        // ConsultarStatusOperacional
        [DllImport("dllsatepson32.dll", CallingConvention = CallingConvention.Cdecl, ExactSpelling = true)]
        public static extern IntPtr ConsultarStatusOperacional(int numeroSessao, string codigoDeAtivacao);

        // ConsultarNumeroSessao
        [DllImport("dllsatepson32.dll", CallingConvention = CallingConvention.Cdecl, ExactSpelling = true)]
        public static extern IntPtr ConsultarNumeroSessao(int numeroSessao, string codigoDeAtivacao, int cNumeroDeSessao);

        // ConfigurarInterfaceDeRede
        [DllImport("dllsatepson32.dll", CallingConvention = CallingConvention.Cdecl, ExactSpelling = true)]
        public static extern IntPtr ConfigurarInterfaceDeRede(int numeroSessao, string codigoDeAtivacao, string dadosConfiguracao);

        // AssociarAssinatura
        [DllImport("dllsatepson32.dll", CallingConvention = CallingConvention.Cdecl, ExactSpelling = true)]
        public static extern IntPtr AssociarAssinatura(int numeroSessao, string codigoDeAtivacao, string CNPJvalue, string assinaturaCNPJs);

        // ExtrairLogs
        [DllImport("dllsatepson32.dll", CallingConvention = CallingConvention.Cdecl, ExactSpelling = true)]
        public static extern IntPtr ExtrairLogs(int numeroSessao, string codigoDeAtivacao);

        // BloquearSAT
        [DllImport("dllsatepson32.dll", CallingConvention = CallingConvention.Cdecl, ExactSpelling = true)]
        public static extern IntPtr BloquearSAT(int numeroSessao, string codigoDeAtivacao);

        // DesbloquearSAT
        [DllImport("dllsatepson32.dll", CallingConvention = CallingConvention.Cdecl, ExactSpelling = true)]
        public static extern IntPtr DesbloquearSAT(int numeroSessao, string codigoDeAtivacao);

        // TrocarCodigoDeAtivacao
        [DllImport("dllsatepson32.dll", CallingConvention = CallingConvention.Cdecl, ExactSpelling = true)]
        public static extern IntPtr TrocarCodigoDeAtivacao(int numeroSessao, string codigoDeAtivacao, int opcao, string novoCodigo, string confNovoCodigo);

        // AtualizarSoftwareSAT
        [DllImport("dllsatepson32.dll", CallingConvention = CallingConvention.Cdecl, ExactSpelling = true)]
        public static extern IntPtr AtualizarSoftwareSAT(int numeroSessao, string codigoDeAtivacao);

        // VersaoDllGerSAT
        [DllImport("dllsatepson32.dll", CallingConvention = CallingConvention.Cdecl, ExactSpelling = true)]
        public static extern IntPtr VersaoDllGerSAT();
    }
}
