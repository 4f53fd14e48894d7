// Console start of the AiqFome API stand-in: AiqFomeServer.exe [port] [data file].
using System;
using System.Threading;

namespace AiqFomeServer
{
    public static class Program
    {
        public static void Main(string[] args)
        {
            int porta = args.Length > 0 ? int.Parse(args[0]) : 8098;
            var servidor = new ServidorAiqFome(porta, args.Length > 1 ? args[1] : null);
            servidor.Start();
            Console.WriteLine("AiqFome (alfredo) em " + servidor.Url);
            Thread.Sleep(Timeout.Infinite);
        }
    }
}
