// Console start of the NFC-e URL service stand-in: ConsultaUrlNfce.exe [port] [data file].
using System;
using System.Threading;

namespace ConsultaUrlNfce
{
    public static class Program
    {
        public static void Main(string[] args)
        {
            int porta = args.Length > 0 ? int.Parse(args[0]) : 8095;
            var servidor = new ServidorUrlsNfce(porta, args.Length > 1 ? args[1] : null);
            servidor.Start();
            Console.WriteLine("api/consultar em " + servidor.Url);
            Thread.Sleep(Timeout.Infinite);
        }
    }
}
