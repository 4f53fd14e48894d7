// Console start of the iFood merchant API stand-in: IFoodServer.exe [port] [data file].
// Point the client at it with IFood.API.Controllers.ServiceController.URL_BASE = "http://127.0.0.1:<port>/".
using System;
using System.Threading;

namespace IFoodServer
{
    public static class Program
    {
        public static void Main(string[] args)
        {
            int porta = args.Length > 0 ? int.Parse(args[0]) : 8112;
            var servidor = new ServidorIFood(porta, args.Length > 1 ? args[1] : null);
            servidor.Start();
            Console.WriteLine("iFood merchant API stand-in on " + servidor.Url);
            Thread.Sleep(Timeout.Infinite);
        }
    }
}
