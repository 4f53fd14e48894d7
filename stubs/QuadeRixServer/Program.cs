// Console start of the QuadeRix API stand-in: QuadeRixServer.exe [port] [data file].
using System;
using System.Threading;

namespace QuadeRixServer
{
    public static class Program
    {
        public static void Main(string[] args)
        {
            int porta = args.Length > 0 ? int.Parse(args[0]) : 8137;
            var servidor = new ServidorQuadeRix(porta, args.Length > 1 ? args[1] : null);
            servidor.Start();
            Console.WriteLine("QuadeRix (api2) em " + servidor.Url);
            Thread.Sleep(Timeout.Infinite);
        }
    }
}
