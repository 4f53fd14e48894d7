// Console start of the contingency-codes API stand-in: ContingenciaApi.exe [port] [data file].
using System;
using System.Threading;

namespace ContingenciaApi
{
    public static class Program
    {
        public static void Main(string[] args)
        {
            int porta = args.Length > 0 ? int.Parse(args[0]) : 8151;
            var servidor = new ServidorCodigosContingencia(porta, args.Length > 1 ? args[1] : null);
            servidor.Start();
            Console.WriteLine("api/Consultar/CodigosContingencia em " + servidor.Url);
            Thread.Sleep(Timeout.Infinite);
        }
    }
}
