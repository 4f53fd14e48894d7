// Console start of the NorteNex API stand-in: NorteNexServer.exe [port=8115] [data file].
using System;
using System.Threading;

namespace NorteNexServer
{
    public static class Program
    {
        public static void Main(string[] args)
        {
            int porta = args.Length > 0 ? int.Parse(args[0]) : 8115;
            var servidor = new ServidorNorteNex(porta, args.Length > 1 ? args[1] : null);
            servidor.Start();
            Console.WriteLine("NorteNex em " + servidor.Url);
            Thread.Sleep(Timeout.Infinite);
        }
    }
}
