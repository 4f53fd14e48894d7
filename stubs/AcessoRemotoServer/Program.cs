// Console start of the remote-access download stand-in: AcessoRemotoServer.exe [port=8163] [program file].
using System;
using System.Threading;

namespace AcessoRemotoServer
{
    public static class Program
    {
        public static void Main(string[] args)
        {
            int porta = args.Length > 0 ? int.Parse(args[0]) : 8163;
            var servidor = new ServidorAcessoRemoto(porta, args.Length > 1 ? args[1] : null);
            servidor.Start();
            Console.WriteLine("Acesso remoto (download) em " + servidor.Url);
            Thread.Sleep(Timeout.Infinite);
        }
    }
}
