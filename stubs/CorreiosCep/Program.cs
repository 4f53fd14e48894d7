// Console start of the postal-code lookup SOAP stand-in: CorreiosCep.exe [port=8161] [data file].
using System;
using System.Threading;

namespace CorreiosCep
{
    public static class Program
    {
        public static void Main(string[] args)
        {
            int porta = args.Length > 0 ? int.Parse(args[0]) : 8161;
            var servidor = new ServidorCorreiosCep(porta, args.Length > 1 ? args[1] : null);
            servidor.Start();
            Console.WriteLine("wsCorreios (CEP) em " + servidor.Url);
            Thread.Sleep(Timeout.Infinite);
        }
    }
}
