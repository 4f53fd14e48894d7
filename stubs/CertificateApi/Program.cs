// Console start of the certificate API stand-in: CertificateApi.exe [port] [clientId:clientSecret:cnpj ...].
using System;
using System.Linq;
using System.Threading;

namespace CertificateApi
{
    public static class Program
    {
        public static void Main(string[] args)
        {
            int porta = args.Length > 0 ? int.Parse(args[0]) : 8096;
            var servidor = new CertificateApiServer(porta);
            foreach (var conta in args.Skip(1).Select(a => a.Split(':')))
            {
                servidor.AddAccount(conta[0], conta[1], conta.Length > 2 ? conta[2] : null);
            }
            servidor.Start();
            Console.WriteLine("api/certificate em " + servidor.Url + "api");
            Thread.Sleep(Timeout.Infinite);
        }
    }
}
