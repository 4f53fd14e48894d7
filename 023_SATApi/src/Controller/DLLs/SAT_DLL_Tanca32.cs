using System;
using System.Runtime.InteropServices;

namespace SAT.Api.Controller.DLLs
{
    //DLL SAT TANCA
    internal class SAT_DLL_Tanca32
    {
        // AssociarAssinatura
        [DllImport("dllsattanca32.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern IntPtr AssociarAssinatura(int NumeroSessao, string CodigoAtivacao, string CNPJs, string AssinaturaCNPJs);

        // AtivarSAT
        [DllImport("dllsattanca32.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern IntPtr AtivarSAT(int NumeroSessao, int SubComando, string CodigoDeAtivacao, string CNPJ, int cUF);

        // AtualizarSoftwareSAT
        [DllImport("dllsattanca32.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern IntPtr AtualizarSoftwareSAT(int NumeroSessao, string CodigoAtivacao);

        // BloquearSAT
        [DllImport("dllsattanca32.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern IntPtr BloquearSAT(int NumeroSessao, string CodigoDeAtivacao);

        // CancelarUltimaVenda
        [DllImport("dllsattanca32.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern IntPtr CancelarUltimaVenda(int NumeroSessao, string CodigoAtivacao, string ChaveDeAcesso, string DadosCancelamento);

        // ConfigurarInterfaceDeRede
        [DllImport("dllsattanca32.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern IntPtr ConfigurarInterfaceDeRede(int NumeroSessao, string CodigoAtivacao, string DadosConfiguracao);

        // ConsultarNumeroSessao
        [DllImport("dllsattanca32.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern IntPtr ConsultarNumeroSessao(int NumeroSessao, string CodigoAtivacao, int NumeroSessaoConsulta);

        // ConsultarSAT
        [DllImport("dllsattanca32.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern IntPtr ConsultarSAT(int NumeroSessao);

        // ConsultarStatusOperacional
        [DllImport("dllsattanca32.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern IntPtr ConsultarStatusOperacional(int NumeroSessao, string CodigoDeAtivacao);

        // DesbloquearSAT
        [DllImport("dllsattanca32.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern IntPtr DesbloquearSAT(int NumeroSessao, string CodigoDeAtivacao);

        // EnviarDadosVenda
        [DllImport("dllsattanca32.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern IntPtr EnviarDadosVenda(int NumeroSessao, string CodigoAtivacao, string DadosVenda);

        // ExtrairLogs
        [DllImport("dllsattanca32.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern IntPtr ExtrairLogs(int NumeroSessao, string CodigoAtivacao);

        // TesteFimAFim
        [DllImport("dllsattanca32.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern IntPtr TesteFimAFim(int NumeroSessao, string CodigoAtivacao, string DadosVenda);

        // TrocarCodigoDeAtivacao
        [DllImport("dllsattanca32.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern IntPtr TrocarCodigoDeAtivacao(int NumeroSessao, string CodigoAtivacao, int opcao, string NovoCodigo, string ConfirmarNovoCodigo);
    }
}
