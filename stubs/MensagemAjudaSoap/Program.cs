// Console start of the help-message SOAP stand-in: MensagemAjudaSoap.exe [port] [data file].
using System;
using System.Threading;

namespace MensagemAjudaSoap
{
    public static class Program
    {
        public static void Main(string[] args)
        {
            int porta = args.Length > 0 ? int.Parse(args[0]) : 8094;
            var servidor = new ServidorMensagemAjuda(porta, args.Length > 1 ? args[1] : null);
            servidor.Start();
            Console.WriteLine("getMsgAjuda em " + servidor.Url);
            Thread.Sleep(Timeout.Infinite);
        }
    }
}
