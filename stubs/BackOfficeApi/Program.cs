// Console start of the back-office API stand-in: BackOfficeApi.exe [port] [data file].
// Point the clients at it with the store URL "http://127.0.0.1:<port>/softauth".
using System;
using System.Threading;

namespace BackOfficeApi
{
    public static class Program
    {
        public static void Main(string[] args)
        {
            int porta = args.Length > 0 ? int.Parse(args[0]) : 8113;
            var servidor = new BackOfficeServer(porta, args.Length > 1 ? args[1] : null);
            servidor.Start();
            Console.WriteLine("Back-office API stand-in on " + servidor.Url);
            Thread.Sleep(Timeout.Infinite);
        }
    }
}
