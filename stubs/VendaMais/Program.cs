// Console start of the VendaMais coupon service stand-in: VendaMais.exe [port] [data file].
using System;
using System.Threading;

namespace VendaMais
{
    public static class Program
    {
        public static void Main(string[] args)
        {
            int porta = args.Length > 0 ? int.Parse(args[0]) : 8152;
            var servidor = new ServidorVendaMais(porta, args.Length > 1 ? args[1] : null);
            servidor.Start();
            Console.WriteLine("VendaMais em " + servidor.Url);
            Thread.Sleep(Timeout.Infinite);
        }
    }
}
