using System;
using System.Runtime.InteropServices;

namespace SAT.Api.Controller.DLLs
{
    //Elgin32
    internal class MFE_DLL_Elgin32
    {
        // AssociarAssinatura
        [DllImport("Integrador.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr AssociarAssinatura(int NumeroSessao, string CodigoAtivacao, string CNPJs, string AssinaturaCNPJs);

        // AtivarMFe
        [DllImport("Integrador.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr AtivarMFe(int NumeroSessao, int SubComando, string CodigoDeAtivacao, string CNPJ, int cUF);

        // AtualizarSoftwareMFe
        [DllImport("Integrador.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr AtualizarSoftwareMFe(int NumeroSessao, string CodigoAtivacao);

        // BloquearMFe
        [DllImport("Integrador.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr BloquearMFe(int NumeroSessao, string CodigoAtivacao);

        // CancelarUltimaVenda
        [DllImport("Integrador.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr CancelarUltimaVenda(int numSessao, string codAtivacao, string chave, string dadosCancelamento);

        // ConsultarNumeroSessao
        [DllImport("Integrador.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr ConsultarNumeroSessao(int NumeroSessao, string CodigoAtivacao, int NumeroSessaoConsulta);

        // ConsultarMFe
        [DllImport("Integrador.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr ConsultarMFe(int numSessao);

        // ConsultarStatusOperacional
        [DllImport("Integrador.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr ConsultarStatusOperacional(int numSessao, string codAtivacao);

        // DesbloquearMFe
        [DllImport("Integrador.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr DesbloquearMFe(int NumeroSessao, string CodigoDeAtivacao);

        // EnviarDadosVenda
        [DllImport("Integrador.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr EnviarDadosVenda(int numSessao, string codAtivacao, string dadosVenda, string nroDoc);

        // ExtrairLogs
        [DllImport("Integrador.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr ExtrairLogs(int numSessao, string codAtivacao);

        // TesteFimAFim
        [DllImport("Integrador.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern IntPtr TesteFimAFim(int numSessao, string codAtivacao, string dados);
    }
}
