// Console start of the licence-server stand-in: LicenseServer.exe [port=8140]. It always refuses.
using System;
using System.Threading;

namespace LicenseServer
{
    public static class Program
    {
        public static void Main(string[] args)
        {
            int porta = args.Length > 0 ? int.Parse(args[0]) : 8140;
            var servidor = new ServidorLicenca(porta);
            servidor.Start();
            Console.WriteLine("wsRegistro (sempre recusa) em " + servidor.Url);
            Thread.Sleep(Timeout.Infinite);
        }
    }
}
