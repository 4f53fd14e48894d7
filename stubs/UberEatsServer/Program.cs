// Console start of the Uber Eats stand-in:
// UberEatsServer.exe [port=8138] [data file] [RSA public key XML file, to encrypt the customers' CPF]
using System;
using System.IO;
using System.Threading;

namespace UberEatsServer
{
    public static class Program
    {
        public static void Main(string[] args)
        {
            int porta = args.Length > 0 ? int.Parse(args[0]) : 8138;
            var servidor = new ServidorUberEats(porta, args.Length > 1 ? args[1] : null);
            if (args.Length > 2)
                servidor.ChavePublicaCpf = File.ReadAllText(args[2]);
            servidor.Start();
            Console.WriteLine("Uber Eats em " + servidor.Url + " (login " + servidor.Url + "/oauth/v2/token, Google Places " + servidor.Url + ")");
            Thread.Sleep(Timeout.Infinite);
        }
    }
}
