// Console start of the pede.ai API stand-in: PedeAiServer.exe [port=8120] [data file].
using System;
using System.Threading;

namespace PedeAiServer
{
    public static class Program
    {
        public static void Main(string[] args)
        {
            int porta = args.Length > 0 ? int.Parse(args[0]) : 8120;
            var servidor = new ServidorPedeAi(porta, args.Length > 1 ? args[1] : null);
            servidor.Start();
            Console.WriteLine("pede.ai em " + servidor.Url);
            Thread.Sleep(Timeout.Infinite);
        }
    }
}
