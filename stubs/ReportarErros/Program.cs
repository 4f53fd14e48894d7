// Console start of the error-report stand-in: ReportarErros.exe [port=8147]. Each report received is written to the console.
using System;
using System.Linq;
using System.Threading;

namespace ReportarErros
{
    public static class Program
    {
        public static void Main(string[] args)
        {
            int porta = args.Length > 0 ? int.Parse(args[0]) : 8147;
            var servidor = new ServidorReportarErros(porta);
            servidor.Recebido += erro => Console.WriteLine(string.Join(" | ", erro.Select(c => c.Key + "=" + c.Value)));
            servidor.Start();
            Console.WriteLine("wsUpdate (setReportarErro) em " + servidor.Url);
            Thread.Sleep(Timeout.Infinite);
        }
    }
}
