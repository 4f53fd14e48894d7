using System;
using System.Runtime.InteropServices;

namespace SAT.Api.Controller.DLLs
{
    //Conexão Direta
    internal class MFE_DLL_ConexaoDireta
    {
        // AssociarAssinatura
        [DllImport("mfe.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr AssociarAssinatura(int NumeroSessao, string CodigoAtivacao, string CNPJs, string AssinaturaCNPJs);

        // AtivarMFe
        [DllImport("mfe.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr AtivarMFe(int NumeroSessao, int SubComando, string CodigoDeAtivacao, string CNPJ, int cUF);

        // AtualizarSoftwareMFe
        [DllImport("mfe.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr AtualizarSoftwareMFe(int NumeroSessao, string CodigoAtivacao);

        // BloquearMFe
        [DllImport("mfe.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr BloquearMFe(int NumeroSessao, string CodigoAtivacao);

        // CancelarUltimaVenda
        [DllImport("mfe.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr CancelarUltimaVenda(int numSessao, string codAtivacao, string chave, string dadosCancelamento);

        // ConsultarNumeroSessao
        [DllImport("mfe.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr ConsultarNumeroSessao(int NumeroSessao, string CodigoAtivacao, int NumeroSessaoConsulta);

        // ConsultarSAT
        [DllImport("mfe.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr ConsultarSAT(int numSessao);

        // ConsultarStatusOperacional
        [DllImport("mfe.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr ConsultarStatusOperacional(int numSessao, string codAtivacao);

        // DesbloquearMFe
        [DllImport("mfe.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr DesbloquearMFe(int NumeroSessao, string CodigoDeAtivacao);

        // EnviarDadosVenda
        [DllImport("mfe.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr EnviarDadosVenda(int numSessao, string codAtivacao, string dadosVenda);

        // ExtrairLogs
        [DllImport("mfe.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr ExtrairLogs(int numSessao, string codAtivacao);

        // TesteFimAFim
        [DllImport("mfe.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr TesteFimAFim(int numSessao, string codAtivacao, string dados);
    }
}
