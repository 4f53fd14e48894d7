using System;
using System.Runtime.InteropServices;

namespace SAT.Api.Controller.DLLs
{
    //DLL SAT ELGIN: the 14 standard SAT library functions
    internal class SAT_DLL_Elgin32
    {
        // AssociarAssinatura
        [DllImport("dllsat.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr AssociarAssinatura(int NumeroSessao, string CodigoAtivacao, string CNPJs, string AssinaturaCNPJs);

        // AtivarSAT
        [DllImport("dllsat.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr AtivarSAT(int NumeroSessao, int SubComando, string CodigoDeAtivacao, string CNPJ, int cUF);

        // AtualizarSoftwareSAT
        [DllImport("dllsat.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr AtualizarSoftwareSAT(int NumeroSessao, string CodigoAtivacao);

        // BloquearSAT
        [DllImport("dllsat.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr BloquearSAT(int NumeroSessao, string CodigoDeAtivacao);

        // CancelarUltimaVenda
        [DllImport("dllsat.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr CancelarUltimaVenda(int NumeroSessao, string CodigoAtivacao, string ChaveDeAcesso, string DadosCancelamento);

        // ConfigurarInterfaceDeRede
        [DllImport("dllsat.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr ConfigurarInterfaceDeRede(int NumeroSessao, string CodigoAtivacao, string DadosConfiguracao);

        // ConsultarNumeroSessao
        [DllImport("dllsat.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr ConsultarNumeroSessao(int NumeroSessao, string CodigoAtivacao, int NumeroSessaoConsulta);

        // ConsultarSAT
        [DllImport("dllsat.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr ConsultarSAT(int NumeroSessao);

        // ConsultarStatusOperacional
        [DllImport("dllsat.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr ConsultarStatusOperacional(int NumeroSessao, string CodigoDeAtivacao);

        // DesbloquearSAT
        [DllImport("dllsat.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr DesbloquearSAT(int NumeroSessao, string CodigoDeAtivacao);

        // EnviarDadosVenda
        [DllImport("dllsat.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr EnviarDadosVenda(int NumeroSessao, string CodigoAtivacao, string DadosVenda);

        // ExtrairLogs
        [DllImport("dllsat.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr ExtrairLogs(int NumeroSessao, string CodigoAtivacao);

        // TesteFimAFim
        [DllImport("dllsat.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr TesteFimAFim(int NumeroSessao, string CodigoAtivacao, string DadosVenda);

        // TrocarCodigoDeAtivacao
        [DllImport("dllsat.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr TrocarCodigoDeAtivacao(int NumeroSessao, string CodigoAtivacao, int opcao, string NovoCodigo, string ConfirmarNovoCodigo);
    }
}
